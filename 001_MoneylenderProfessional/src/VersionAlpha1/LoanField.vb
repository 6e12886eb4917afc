' LoanField holds one named, typed value of a loan record and moves it to and from a fixed-width
' binary layout. Each constructor fixes the type, sets a default value and advances the caller's
' running Offset by the field's byte width, so fields built one after another get consecutive
' positions. The Value setter converts input to the stored type, while RawValue stores it
' unchanged. Read and Write take the same byte widths the constructors counted, and the stream
' holds no type or length tag, so fields must be read in the order they were written.
Option Explicit On
Option Strict Off

Imports Moneylender_Professional.MLP2

Namespace VersionAlpha1

Public Class LoanField

    Private svName As String
    Private bdtDataType As MLP2BaseDataTypes = MLP2BaseDataTypes.NotInitialized
    Private objValue As Object = Nothing
    ''' <summary>
    ''' Byte width of a text field, or pixel width of an image field.
    ''' </summary>
    Private nvLength As Long = 0
    ''' <summary>
    ''' Pixel height of an image field; unused by other types.
    ''' </summary>
    Private nvHeight As Long = 0
    Private objParent As LoanObject



    ''' <summary>
    ''' Constructor for fixed-size types: Offset grows by the width Write uses, for example Boolean
    ''' or Byte 1, Integer 4, Double or Long 8. A Double field created at Offset 10 leaves Offset at
    ''' 18. Any other type raises error 18001.
    ''' </summary>
    Public Sub New(ByRef Parent As LoanObject, _
                   ByVal Name As String, _
                   ByVal BaseType As MLP2BaseDataTypes, _
                    ByRef Offset As Long)

        objParent = Parent
        svName = Name
        bdtDataType = BaseType
        Select Case BaseType
            Case MLP2BaseDataTypes.BooleanType
                Offset += 1
                objValue = False
            Case MLP2BaseDataTypes.DateTimeDataType
                ' Twelve bytes match the twelve ASCII digits that Write emits for a date.
                Offset += 12
                objValue = Now()
            Case MLP2BaseDataTypes.DoubleDataType
                Offset += 8
                objValue = 0.0
            Case MLP2BaseDataTypes.IntegerDataType
                Offset += 4
                objValue = 0
            Case MLP2BaseDataTypes.LongDataType
                Offset += 8
                objValue = 0L
            Case MLP2BaseDataTypes.ByteType
                Offset += 1
                objValue = CByte(0)
            Case Else
                Err.Raise(18001, Me, "ImproperLoanType: Assigned type " & BaseType & " using default constructor")
        End Select
    End Sub

    ''' <summary>
    ''' Text constructor: the field always takes exactly Length bytes, however long the stored
    ''' string is.
    ''' </summary>
    Public Sub New(ByRef Parent As LoanObject, _
                   ByVal Name As String, _
                   ByVal BaseType As MLP2BaseDataTypes, _
                   ByRef Offset As Long, _
                   ByVal Length As Integer)

        objParent = Parent
        svName = Name
        ' The type is assigned before the check, so a wrong BaseType raises 18001 after Parent and
        ' Name are already set.
        bdtDataType = MLP2.MLP2BaseDataTypes.TextDataType
        If bdtDataType <> BaseType Then _
            Err.Raise(18001, Me, "ImproperLoanType: Assigned type " & BaseType & " using text constructor")
        objValue = ""
        nvLength = Length
        Offset += Length
    End Sub

    ''' <summary>
    ''' Image constructor: Offset grows by the new SimpleImage's Length, read late-bound because
    ''' objValue is typed Object.
    ''' </summary>
    Public Sub New(ByRef Parent As LoanObject, _
                    ByVal Name As String, _
                    ByVal BaseType As MLP2BaseDataTypes, _
                    ByRef Offset As Long, _
                    ByVal Size As Size)

        objParent = Parent
        svName = Name
        bdtDataType = MLP2.MLP2BaseDataTypes.ImageType
        If bdtDataType <> BaseType Then _
            Err.Raise(18001, Me, "ImproperLoanType: Assigned type " & BaseType & " using image constructor")
        nvLength = Size.Width
        nvHeight = Size.Height
        objValue = New MLP2.SimpleImage(Size.Width, Size.Height)
        Offset += objValue.Length
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return svName
        End Get
    End Property

    Public ReadOnly Property Type As MLP2BaseDataTypes
        Get
            Return bdtDataType
        End Get
    End Property

    ''' <summary>
    ''' Image fields return the SimpleImage's Picture rather than the SimpleImage itself.
    ''' </summary>
    Public Property Value As Object
        Get
            If bdtDataType = MLP2BaseDataTypes.ImageType Then
                Return CType(objValue, MLP2.SimpleImage).Picture
            Else
                Return objValue
            End If

        End Get
        Set(ByVal value As Object)
            Select Case bdtDataType
                Case MLP2BaseDataTypes.BooleanType
                    objValue = CBool(value)
                Case MLP2BaseDataTypes.ByteType
                    objValue = CByte(value)
                Case MLP2BaseDataTypes.DateTimeDataType
                    ' A 12-character string with no slash is read as MMDDYYYYHHMM, so
                    ' "031520241430" becomes 15 March 2024 14:30. An 8-character string takes the
                    ' MMDDYYYY form, giving a date at midnight.
                    If TypeOf (value) Is String And InStr(CType(value, String), "/") <= 0 And Len(value) = 12 Then
                        objValue = New Date(CInt(Mid(CType(value, String), 5, 4)), _
                                            CInt(Mid(CType(value, String), 1, 2)), _
                                            CInt(Mid(CType(value, String), 3, 2)), _
                                            CInt(Mid(CType(value, String), 9, 2)), _
                                            CInt(Mid(CType(value, String), 11, 2)), 0)
                    ElseIf TypeOf (value) Is String And InStr(CType(value, String), "/") <= 0 And Len(value) = 8 Then
                        objValue = New Date(CInt(Mid(CType(value, String), 5, 4)), _
                                            CInt(Mid(CType(value, String), 1, 2)), _
                                            CInt(Mid(CType(value, String), 3, 2)))
                    Else
                        ' Any other input, including a Date or a slashed string, goes through
                        ' CDate.
                        objValue = CDate(value)
                    End If
                Case MLP2BaseDataTypes.DoubleDataType
                    objValue = CDbl(value)
                Case MLP2BaseDataTypes.IntegerDataType
                    objValue = CInt(value)
                Case MLP2BaseDataTypes.LongDataType
                    objValue = CLng(value)

                Case MLP2BaseDataTypes.TextDataType
                    objValue = CStr(value)

                ' For images the value is a file path, loaded into a new SimpleImage sized to the
                ' constructor's dimensions.
                Case MLP2BaseDataTypes.ImageType
                    Dim si As New MLP2.SimpleImage(CInt(nvLength), CInt(nvHeight))
                    si.FromFile(CStr(value))
                    objValue = si
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Stores without conversion; Write still converts with CBool, CDbl and the like, so the raw
    ''' value must be convertible to the field's type.
    ''' </summary>
    Public Property RawValue As Object
        Set(ByVal value As Object)
            objValue = value
        End Set
        Get
            Return objValue
        End Get
    End Property

    ''' <summary>
    ''' Reads the current field from the stream and replaces objValue with the decoded result.
    ''' </summary>
    Public Sub Read(ByVal br As IO.BinaryReader)
        Select Case bdtDataType
            Case MLP2BaseDataTypes.BooleanType
                objValue = br.ReadBoolean
            Case MLP2BaseDataTypes.ByteType
                objValue = br.ReadByte

            Case MLP2BaseDataTypes.DateTimeDataType
                ' The date is rebuilt from its twelve ASCII digits. When Config.USDates is false,
                ' the first two digit pairs swap places before parsing.
                objValue = br.ReadBytes(12)
                If MLP2.Config.USDates Then
                    objValue = CDate("#" & Chr(objValue(0)) & Chr(objValue(1)) & "/" & _
                                          Chr(objValue(2)) & Chr(objValue(3)) & "/" & _
                                          Chr(objValue(4)) & Chr(objValue(5)) & Chr(objValue(6)) & Chr(objValue(7)) & " " & _
                                          Chr(objValue(8)) & Chr(objValue(9)) & ":" & _
                                          Chr(objValue(10)) & Chr(objValue(11)) & ":00#")
                Else
                    objValue = CDate("#" & Chr(objValue(2)) & Chr(objValue(3)) & "/" & _
                                           Chr(objValue(0)) & Chr(objValue(1)) & "/" & _
                                          Chr(objValue(4)) & Chr(objValue(5)) & Chr(objValue(6)) & Chr(objValue(7)) & " " & _
                                          Chr(objValue(8)) & Chr(objValue(9)) & ":" & _
                                          Chr(objValue(10)) & Chr(objValue(11)) & ":00#")
                End If

            Case MLP2BaseDataTypes.DoubleDataType
                objValue = br.ReadDouble
            Case MLP2BaseDataTypes.ImageType
                ' The image is read into a new SimpleImage of the constructor's dimensions.
                Dim si As New SimpleImage(CInt(nvLength), CInt(nvHeight))
                si.Read(br, False)
                objValue = si
            Case MLP2BaseDataTypes.IntegerDataType
                objValue = br.ReadInt32
            Case MLP2BaseDataTypes.LongDataType
                objValue = br.ReadInt64

            Case MLP2BaseDataTypes.TextDataType
                ' Reads the full fixed width, then keeps characters only up to the first zero byte
                ' and trims spaces. For example, a 10-byte field holding "Smith" and five zeros
                ' gives "Smith".
                objValue = br.ReadBytes(CInt(nvLength))
                Dim st As String = ""

                For lv_Index As Integer = 0 To UBound(objValue)
                    If objValue(lv_Index) > 0 Then
                        st = st & Chr(objValue(lv_Index))
                    Else
                        Exit For
                    End If
                Next
                objValue = Trim(st)

            Case Else
                Err.Raise(18002, Me, "Unknow Type During Field Read")
        End Select

    End Sub

    Public Sub Write(ByVal bw As IO.BinaryWriter)
        Select Case bdtDataType
            Case MLP2BaseDataTypes.BooleanType
                bw.Write(CBool(objValue))
            Case MLP2BaseDataTypes.ByteType
                    bw.Write(CByte(objValue))

            Case MLP2BaseDataTypes.DateTimeDataType
                ' Encodes the date as MMDDYYYYHHMM, for example 15 March 2024 14:30 as
                ' "031520241430". Seconds are dropped, and each digit is written as one byte.
                Dim st As String = "" & _
                    Format(objValue.Month, "00") & _
                    Format(objValue.Day, "00") & _
                    Format(objValue.Year, "0000") & _
                    Format(objValue.Hour, "00") & _
                    Format((objValue.Minute), "00")
                For liIndex As Integer = 1 To 12
                    bw.Write(CByte(Asc(Mid(st, liIndex, 1))))
                Next

            Case MLP2BaseDataTypes.DoubleDataType
                bw.Write(CDbl(objValue))
            Case MLP2BaseDataTypes.ImageType
                CType(objValue, SimpleImage).Write(bw, False)
            Case MLP2BaseDataTypes.IntegerDataType
                bw.Write(CInt(objValue))
            Case MLP2BaseDataTypes.LongDataType
                bw.Write(CLng(objValue))

            Case MLP2BaseDataTypes.TextDataType
                ' The array is zero-filled and nvLength bytes long. The loop stops at
                ' GetUpperBound, which is nvLength minus 1, so the last byte always stays zero.
                ' With Length 5, "Smithson" is written as "Smit" plus a zero, and Read stops at
                ' that zero.
                Dim ba(nvLength - 1) As Byte
                For liIndex As Integer = 1 To Math.Min(Len(objValue), ba.GetUpperBound(0))
                    ba(liIndex - 1) = CByte(Asc(Mid(CStr(objValue), liIndex, 1)))
                Next
                ' The whole array is written whatever the text length, so the field keeps its
                ' fixed width.
                bw.Write(ba)
            Case Else
                Err.Raise(18003, Me, "Unknow Type During Field Write")
        End Select

    End Sub
End Class
End Namespace
