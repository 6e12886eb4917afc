Imports System.IO

Namespace MLP2
Public Class LoanField

#Region "Private Members"

    ''' <summary>
    ''' Name of the field. Should be unique in comparison to other fields.
    ''' </summary>
    Private svName As String
    ''' <summary>
    ''' Type of the member. Overrides the type of the value stored in objValue.
    ''' </summary>
    Private bdtDataType As MLP2BaseDataTypes = MLP2BaseDataTypes.NotInitialized
    ''' <summary>
    ''' Value of the field
    ''' </summary>
    Private objValue As Object = Nothing
    ''' <summary>
    ''' The length of the field. Arbitrary, although could be enforced in the future.
    ''' </summary>
    Private nvLength As Long = 0
    ''' <summary>
    ''' Used in conjunction with nvLength for images.
    ''' </summary>
    Private nvHeight As Long = 0

    ' Parent object definition so maintenance of file position is easy
    Private objParent As LoanObject


#End Region ' '========================================================================

#Region "Public Interfacess"


    ''' <summary>
    ''' Creates a field of a fixed size base type.
    ''' WARNING: This default constructor will ADVANCE OFFSET by the binary size of the field
    '''             to accurately model the binary size of the field to be written to disk.
    ''' </summary>
    Sub New(ByRef Parent As LoanObject, ByVal Name As String, ByVal BaseType As MLP2BaseDataTypes, ByRef Offset As Long)
        ' The offset is passed by reference so each new field advances the parent's running
        ' position by the field's on-disk size. These sizes must match what Read and Write move
        ' through.
        objParent = Parent
        Me.svName = Name
        Me.bdtDataType = BaseType
        Select Case BaseType
            Case MLP2BaseDataTypes.BooleanType
                Offset = Offset + 1
                Me.objValue = New Boolean
            Case MLP2BaseDataTypes.DateTimeDataType
                ' Dates take 12 bytes on disk: 8 bytes of ticks plus 4 padding bytes, as written
                ' by Write.
                Offset = Offset + 12
                Me.objValue = Now
            Case MLP2BaseDataTypes.DoubleDataType
                Offset = Offset + 8
                Me.objValue = CDbl(0.0)
            Case MLP2BaseDataTypes.IntegerDataType
                Offset = Offset + 4
                Me.objValue = CInt(0)
            Case MLP2BaseDataTypes.LongDataType
                Offset = Offset + 8
                Me.objValue = CLng(0)
            Case MLP2BaseDataTypes.ByteType
                Offset = Offset + 1
                Me.objValue = CByte(0)
            Case Else
                ' Other types, such as text and images, need the overloads that take a length or
                ' size. The offset is not advanced here.
                Err.Raise(18001, Me, _
                                       "ImproperLoanType: Assigned type " & BaseType & " using default constructor")
        End Select
    End Sub

    ''' <summary>
    ''' Default constructor specifically for text fields
    ''' </summary>
    Sub New(ByRef Parent As LoanObject, ByVal Name As String, ByVal BaseType As MLP2BaseDataTypes, ByRef Offset As Long, ByVal Length As Integer)
        objParent = Parent
        Me.svName = Name
        Me.bdtDataType = MLP2BaseDataTypes.TextDataType
        ' This overload accepts only text. nvLength becomes the fixed byte count that Read and
        ' Write use.
        If (Me.bdtDataType <> BaseType) Then
            Err.Raise(18001, Me, _
                                       "ImproperLoanType: Assigned type " & BaseType & " using text constructor")

        End If
        Me.objValue = ""
        Me.nvLength = Length ' Minimum length to store the text message.
        Offset = Offset + Length
    End Sub

    ''' <summary>
    ''' Default constructor for image fields
    ''' </summary>
    Sub New(ByRef Parent As LoanObject, ByVal Name As String, ByVal BaseType As MLP2BaseDataTypes, ByRef Offset As Long, ByVal Size As Size)
        objParent = Parent
        Me.svName = Name
        Me.bdtDataType = BaseType
        Me.nvLength = Size.Width
        Me.nvHeight = Size.Height
        Select Case bdtDataType
            Case MLP2BaseDataTypes.ImageType
                objValue = New SimpleImage(Size.Width, Size.Height)
            Case MLP2BaseDataTypes.GrayscaleImageType
                objValue = New GrayscaleImage(Size.Width, Size.Height)
        End Select
        ' Image fields advance the offset by the image object's own Length rather than by a fixed
        ' size.
        Offset += objValue.Length
    End Sub

    ''' <summary>
    ''' Gets the name of the field.
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            Return Me.svName
        End Get
    End Property

    ''' <summary>
    ''' Returns the type of the data using the system defined data types
    ''' </summary>
    Public ReadOnly Property Type() As MLP2BaseDataTypes
        Get
            Return Me.bdtDataType
        End Get
    End Property

    ''' <summary>
    ''' Overrides the default types in some cases and casts as expected.
    ''' E.G. PictureBox instead of Image for an image.
    ''' </summary>
    ''' <remarks>WARNING: This WILL NOT makes valid data for I/O with disk storage.</remarks>
    Public Property Value() As Object
        Get
            ' For image types the getter returns the Picture, not the stored image object.
            ' RawValue gives the object that Write expects.
            If (Me.bdtDataType = MLP2BaseDataTypes.ImageType) Or (Me.bdtDataType = MLP2BaseDataTypes.GrayscaleImageType) Then
                Return CType(Me.objValue, SimpleImage).Picture
            Else
                Return Me.objValue
            End If
        End Get
        Set(ByVal value As Object)
            Select Case Me.bdtDataType
                Case MLP2BaseDataTypes.BooleanType
                    Me.objValue = CBool(value)
                Case MLP2BaseDataTypes.ByteType
                    Me.objValue = CByte(value)
                Case MLP2BaseDataTypes.DateTimeDataType
                    ' A 12-character string without slashes is read as two digits, two digits, a
                    ' four-digit year, then hour and minute. For example, "123120231530" becomes
                    ' 31 December 2023 15:30, whatever the current culture.
                    If (TypeOf value Is String) And (InStr(value, "/") <= 0) And (Len(value) = 12) Then
                        Me.objValue = New Date(CInt(Mid(value, 5, 4)), CInt(Mid(value, 1, 2)), _
                            CInt(Mid(value, 3, 2)), CInt(Mid(value, 9, 2)), CInt(Mid(value, 11, 2)), 0)
                    ElseIf TypeOf value Is String And (InStr(value, "/") <= 0) And (Len(value) = 8) Then
                        Me.objValue = New Date(CInt(Mid(value, 5, 4)), CInt(Mid(value, 1, 2)), CInt(Mid(value, 3, 2)))
                    Else
                        Me.objValue = CDate(value)
                    End If
                Case MLP2BaseDataTypes.DoubleDataType
                    Me.objValue = CDbl(value)
                Case MLP2BaseDataTypes.IntegerDataType
                    Me.objValue = CInt(value)
                Case MLP2BaseDataTypes.LongDataType
                    Me.objValue = CLng(value)
                Case MLP2BaseDataTypes.TextDataType
                    Me.objValue = CStr(value)
                Case MLP2BaseDataTypes.ImageType
                    Dim tmpImage As New SimpleImage(nvLength, nvHeight)
                    ' For colour images the value is a file path.
                    tmpImage.FromFile(CStr(value))
                    Me.objValue = tmpImage
                Case MLP2BaseDataTypes.GrayscaleImageType
                    Dim tmpImage As New GrayscaleImage(nvLength, nvHeight)
                    ' For grayscale images the value must be a Bitmap.
                    tmpImage.FromImage(CType(value, Bitmap))
                    Me.objValue = tmpImage
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Raw data to store.
    ''' </summary>
    Public Property RawValue() As Object
        Get
            Return Me.objValue
        End Get
        Set(ByVal value As Object)
            Me.objValue = value
        End Set
    End Property


#End Region ' '========================================================================

#Region "Protected Interfaces"

    ''' <summary>
    ''' Fully populates the field by correctly reading it from the binary reader. 
    ''' Always assumes at the correct alignment. If no alignment this is very bad.
    ''' </summary>
    Public Sub Read(ByVal br As BinaryReader, ByVal bOptimize As Boolean)
        Dim sum As Int64
        Select Case Me.bdtDataType
            Case MLP2BaseDataTypes.BooleanType
                Me.objValue = br.ReadBoolean
            Case MLP2BaseDataTypes.ByteType
                Me.objValue = br.ReadByte
            Case MLP2BaseDataTypes.DateTimeDataType
                ' Reads the full 12 bytes to keep alignment. The first 8 bytes are tried as a tick
                ' count.
                Me.objValue = br.ReadBytes(12)
                sum = BitConverter.ToInt64(Me.objValue, 0)
                ' Values outside the valid tick range are read as text dates
                If (sum > System.DateTime.MinValue.Ticks) And (sum < 662379552000000000L) Then
                    Me.objValue = New DateTime(sum)
                Else
                    ' A zero first byte means no text date was stored, so the field defaults to
                    ' today.
                    If (Me.objValue(0) <> 0) Then
                        ' USA date format.
                        If Config.USDates Then
                            ' This reads the digit pairs in stored order. The Canada branch swaps
                            ' the first two pairs before parsing.
                            Me.objValue = CDate("#" & Chr(Me.objValue(0)) & Chr(Me.objValue(1)) & "/" & _
                                            Chr(Me.objValue(2)) & Chr(Me.objValue(3)) & "/" & _
                                            Chr(Me.objValue(4)) & Chr(Me.objValue(5)) & Chr(Me.objValue(6)) & Chr(Me.objValue(7)) & " " & _
                                            Chr(Me.objValue(8)) & Chr(Me.objValue(9)) & ":" & Chr(Me.objValue(10)) & Chr(Me.objValue(11)) & ":00#")
                        Else
                            ' Canada date format.
                            Me.objValue = CDate("#" & Chr(Me.objValue(2)) & Chr(Me.objValue(3)) & "/" & _
                                                        Chr(Me.objValue(0)) & Chr(Me.objValue(1)) & "/" & _
                                                        Chr(Me.objValue(4)) & Chr(Me.objValue(5)) & Chr(Me.objValue(6)) & Chr(Me.objValue(7)) & " " & _
                                                        Chr(Me.objValue(8)) & Chr(Me.objValue(9)) & ":" & Chr(Me.objValue(10)) & Chr(Me.objValue(11)) & ":00#")
                        End If
                    Else
                        Me.objValue = Today
                    End If

                End If
            Case MLP2BaseDataTypes.DoubleDataType
                Me.objValue = br.ReadDouble
            Case MLP2BaseDataTypes.ImageType
                Dim simp As SimpleImage = New SimpleImage(nvLength, nvHeight)
                simp.Read(br, bOptimize)
                Me.objValue = simp
            Case MLP2BaseDataTypes.GrayscaleImageType
                Dim simp As GrayscaleImage = New GrayscaleImage(nvLength, nvHeight)
                simp.Read(br, bOptimize)
                Me.objValue = simp
            Case MLP2BaseDataTypes.IntegerDataType
                Me.objValue = br.ReadInt32
            Case MLP2BaseDataTypes.LongDataType
                Me.objValue = br.ReadInt64
            Case MLP2BaseDataTypes.TextDataType
                ' Reads exactly nvLength bytes whatever the text length, so the next field stays
                ' aligned.
                Me.objValue = br.ReadBytes(nvLength)
                Dim i As Integer
                Dim ordinal As String = ""
                ' Stops at the first zero byte. Text that fills all nvLength bytes has no
                ' terminator and ends at the buffer end.
                For i = 0 To UBound(Me.objValue) ' Strip any terminators etc.
                    If (Me.objValue(i) > 0) Then
                        ordinal = ordinal & Chr(Me.objValue(i))
                    Else
                        Exit For
                    End If
                Next
                ' Trim drops leading and trailing spaces, so they do not survive a write and read
                ' cycle.
                Me.objValue = Trim(ordinal)
                ' Shorten text fields in demo mode. Exception for purchase names (TO).
                If Config.IsDemo And Not Config.isTO(objParent) Then
                    Me.objValue = Left$(Me.objValue, 3)
                End If
            Case Else ' So rare, we want to see it in our testing and not in distribution.
                Err.Raise(18002, Me, "Unknow Type During Field Read")
        End Select
    End Sub


    ''' <summary>
    ''' Correctly writes to disk, assuming correct alignment. If not correctly aligned,
    ''' the contents of the file are suspect.
    ''' </summary>
    Public Sub Write(ByVal bw As BinaryWriter, ByVal bOptimize As Boolean)
        Dim byBuffer() As Byte
        Dim i As Integer
        Select Case Me.bdtDataType
            Case MLP2BaseDataTypes.BooleanType
                bw.Write(CBool(Me.objValue))
            Case MLP2BaseDataTypes.ByteType
                bw.Write(CByte(Me.objValue))
            Case MLP2BaseDataTypes.DateTimeDataType
                ' Writes 12 bytes to match the size counted in the constructor. The last 4 bytes
                ' stay zero.
                ReDim byBuffer(11)
                Array.Copy(BitConverter.GetBytes(CDate(Me.objValue).Ticks()), byBuffer, 8)
                bw.Write(byBuffer)
            Case MLP2BaseDataTypes.DoubleDataType
                bw.Write(CDbl(Me.objValue))
            Case MLP2BaseDataTypes.ImageType, MLP2BaseDataTypes.GrayscaleImageType
                CType(Me.objValue, SimpleImage).Write(bw, bOptimize)
            Case MLP2BaseDataTypes.IntegerDataType
                bw.Write(CInt(Me.objValue))
            Case MLP2BaseDataTypes.LongDataType
                bw.Write(CLng(Me.objValue))
            Case MLP2BaseDataTypes.TextDataType
                ' The buffer is always nvLength bytes. Longer text is cut off, and shorter text is
                ' padded with zero bytes, which Read treats as a terminator.
                ReDim byBuffer(nvLength - 1)
                For i = 1 To System.Math.Min(Len(Me.objValue), nvLength)
                    ' Each character becomes one byte through Asc.
                    byBuffer(i - 1) = Asc(Mid(Me.objValue, i, 1))
                Next
                bw.Write(byBuffer)
            Case Else
                Err.Raise(18003, Me, "Unknow Type During Field Write")
        End Select
    End Sub


#End Region ' '========================================================================

End Class
End Namespace
