' Stands in for the maker's TWData library (not to be had): the encrypted stream and file
' location types that TemplateDefinitionFile uses to write and read .mlt template files.
' The on-disk format is this replacement's own: each block is stored at its offset as an Int32
' cipher length, a 16-byte IV and the AES-CBC cipher text of the block's plain bytes, with the
' key derived from the two passphrases given to the stream.
Imports System.IO
Imports System.Security.Cryptography

Namespace TWData

    ''' <summary>
    ''' A block of Length plain bytes stored at byte Offset of the file.
    ''' </summary>
    Public Class FileLocation
        Public Offset As Long
        Public Length As Long

        Public Sub New(ByVal lOffset As Long, ByVal lLength As Long)
            Offset = lOffset
            Length = lLength
        End Sub

        ''' <summary>
        ''' Bytes the block takes on disk: length and IV, then the plain length padded to the
        ''' next whole 16-byte cipher block (a full block is added when it is already whole).
        ''' </summary>
        Public ReadOnly Property EncryptedLength As Long
            Get
                Return 20 + (Length \ 16 + 1) * 16
            End Get
        End Property
    End Class

    Public Class EncryptedStream
        Private fs As FileStream
        Private aesCrypt As Aes = Aes.Create()
        Private colPending As New Dictionary(Of FileLocation, MemoryStream)

        ''' <summary>
        ''' Opens or creates the file at svPath; svKey and svSalt give the cipher key.
        ''' </summary>
        Public Sub New(ByVal svPath As String, ByVal svKey As String, ByVal svSalt As String)
            fs = New FileStream(svPath, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.Read)
            aesCrypt.Key = New Rfc2898DeriveBytes(svKey, System.Text.Encoding.ASCII.GetBytes(svSalt), 1000).GetBytes(32)
        End Sub

        Public ReadOnly Property SourceLength As Long
            Get
                Return fs.Length
            End Get
        End Property

        ''' <summary>
        ''' Reads and decrypts the block stored at loc.Offset. The stored cipher length decides
        ''' how much is read, so a location of length 0 reads the whole block too.
        ''' </summary>
        Public Function CollectData(ByVal loc As FileLocation) As BinaryReader
            fs.Position = loc.Offset
            Dim brFile As New BinaryReader(fs)
            Dim nvCipher As Integer = brFile.ReadInt32
            Dim bytIV() As Byte = brFile.ReadBytes(16)
            Dim bytCipher() As Byte = brFile.ReadBytes(nvCipher)
            Using ct As ICryptoTransform = aesCrypt.CreateDecryptor(aesCrypt.Key, bytIV)
                Return New BinaryReader(New MemoryStream(ct.TransformFinalBlock(bytCipher, 0, bytCipher.Length)))
            End Using
        End Function

        ''' <summary>
        ''' Gives a writer for the plain bytes of loc; FlushData(loc) encrypts them into the file.
        ''' </summary>
        Public Function AssignData(ByVal loc As FileLocation) As BinaryWriter
            Dim ms As New MemoryStream
            colPending(loc) = ms
            Return New BinaryWriter(ms)
        End Function

        ''' <summary>
        ''' Encrypts what was written for loc, zero-padded to loc.Length, and stores it at
        ''' loc.Offset.
        ''' </summary>
        Public Sub FlushData(ByVal loc As FileLocation)
            Dim ms As MemoryStream = colPending(loc)
            colPending.Remove(loc)
            ms.SetLength(Math.Max(ms.Length, loc.Length))
            Dim bytPlain() As Byte = ms.ToArray
            aesCrypt.GenerateIV()
            Using ct As ICryptoTransform = aesCrypt.CreateEncryptor()
                Dim bytCipher() As Byte = ct.TransformFinalBlock(bytPlain, 0, bytPlain.Length)
                fs.Position = loc.Offset
                Dim bwFile As New BinaryWriter(fs)
                bwFile.Write(bytCipher.Length)
                bwFile.Write(aesCrypt.IV)
                bwFile.Write(bytCipher)
                bwFile.Flush()
            End Using
        End Sub

        Public Sub Close()
            fs.Close()
        End Sub
    End Class

End Namespace
