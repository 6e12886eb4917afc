Namespace VersionAlpha1
Public MustInherit Class LoanObject
    Implements IComparable
    Protected nvObjectID As Int64 = 0
    Protected bDeleted As Boolean = False
    ''' <summary>
    ''' Passed as the offset to every field built by AddField. ReadAll consumes an 8-byte ID, one
    ''' type byte and one deleted-flag byte before any field data.
    ''' </summary>
    Protected nvByteLength As Integer = 10 '8-bit for deletion flag, 64-bit (8 bytes) for ID
    Protected otType As MLP2ObjectTypes
    Protected usrLocked As User = Nothing
    Protected byLockState As Boolean = False
    Protected svTitle As String
    Protected svDisplay As String
    Protected colFields As New Collection
    Public MustOverride Sub InitializeFields()
    Public MustOverride ReadOnly Property ToString As String
    Friend MustOverride Function CompareWith(obj As Object) As Integer
    ''' <summary>
    ''' Size is only read for text (as an Integer) and image (as a Drawing.Size) fields; other types
    ''' ignore it.
    ''' </summary>
    Protected Sub AddField(Name As String, Type As MLP2BaseDataTypes, Optional Size As Object = Nothing)
        Dim newField As LoanField
        Select Case Type
            Case MLP2BaseDataTypes.TextDataType
                newField = New LoanField(Me, Name, Type, nvByteLength, CInt(Size))
            Case MLP2BaseDataTypes.ImageType
                newField = New LoanField(Me, Name, Type, nvByteLength, CType(Size, Drawing.Size))
            Case Else
                newField = New LoanField(Me, Name, Type, nvByteLength)
        End Select
        ' The field name is the collection key, so adding a name twice throws. Insertion order is
        ' the order fields are read and written, so InitializeFields fixes the record layout.
        colFields.Add(newField, newField.Name)
    End Sub

    Public Property ObjectID As Long
        Get
            Return nvObjectID
        End Get
        Set(value As Long)
            nvObjectID = value
        End Set
    End Property

    Public ReadOnly Property ObjectType As MLP2ObjectTypes
        Get
            Return otType
        End Get
    End Property

    Public ReadOnly Property Title As String
        Get
            Return svTitle
        End Get
    End Property

    Public ReadOnly Property Display As String
        Get
            Return svDisplay
        End Get
    End Property

    ''' <summary>
    ''' Output the size of the object in bytes
    ''' </summary>
    ''' <value>Size of object</value>
    Public ReadOnly Property ByteLength As Integer
        Get
            Return nvByteLength
        End Get
    End Property

    ''' <summary>
    ''' Delete object
    ''' </summary>
    Public Sub Delete()
        ' Only the flag changes; the record is still written, with the flag set.
        bDeleted = True
    End Sub

    ''' <summary>
    ''' Restore a deleted object
    ''' </summary>
    Public Sub Undelete()
        bDeleted = False
    End Sub

    ''' <summary>
    ''' Creates a new LoanObject
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Load object data from a BinaryReader object
    ''' </summary>
    ''' <param name="br">BinaryReader containing object data</param>
    Public Overloads Sub ReadAll(br As IO.BinaryReader)
        ' Must mirror Write exactly: ID, type, deleted flag, then each field in insertion order.
        nvObjectID = br.ReadInt64   'Get Record ID
        otType = br.ReadByte
        bDeleted = br.ReadBoolean   'Move 8 bit (1 byte)
        SyncLock colFields
            'Get value for each field
            Dim eFields As IEnumerator = colFields.GetEnumerator
            eFields.Reset()
            Do While eFields.MoveNext()
                DirectCast(eFields.Current, LoanField).Read(br)
            Loop
        End SyncLock
    End Sub

    ''' <summary>
    ''' Write object data using a BinaryWriter object
    ''' </summary>
    ''' <param name="bw">BinaryWriter used to output data</param>
    Public Overloads Sub Write(bw As IO.BinaryWriter)
        bw.Write(nvObjectID)                        'Place object ID
        bw.Write(otType)                          'Place object type
        bw.Write(bDeleted)                      '8 bit place marker
        SyncLock colFields
            Dim eFields As IEnumerator = colFields.GetEnumerator
            eFields.Reset()
            Do While eFields.MoveNext()
                DirectCast(eFields.Current, LoanField).Write(bw)
            Loop
        End SyncLock
    End Sub

    ''' <summary>
    ''' Get or set value of a custom field
    ''' </summary>
    Default Public Property Value(Field As Integer) As Object
        Get
            ' Collection indexes start at 1.
            Return colFields(Field).Value
        End Get
        Set(value As Object)
            colFields(Field).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Get or set value of a custom field
    ''' </summary>
    ''' <param name="Field">The name of the field to be modified</param>
    Default Public Property Value(Field As String) As Object
        Get
            ' A name not in the collection throws rather than returning Nothing.
            Return colFields(Field).Value
        End Get
        Set(value As Object)
            colFields(Field).Value = value
        End Set
    End Property

    Public ReadOnly Property Field(FieldName As String) As LoanField
        Get
            Return colFields(FieldName)
        End Get
    End Property

    Public ReadOnly Property Field(FieldIndex As Integer) As LoanField
        Get
            Return colFields(FieldIndex)
        End Get
    End Property

    ''' <summary>
    ''' Copies the ID and every raw value, matched by field name. A null or differently typed
    ''' recipient gets a message box and nothing is copied.
    ''' </summary>
    Public Sub Clone(objValueRecipient As MLP2.LoanObject)
        If IsNothing(objValueRecipient) Then
            MsgBox("Attempted to clone to non-existent object", , "LoanObject Clone Failed")
            Return
        End If
        If objValueRecipient.ObjectType = ObjectType Then
            SyncLock colFields
                objValueRecipient.ObjectID = Me.ObjectID
                Dim i As Integer
                ' Runs from 1 to Count because Collection indexes start at 1.
                For i = 1 To colFields.Count
                    objValueRecipient.Field(Me.Field(i).Name).RawValue = Me.Field(i).RawValue
                Next
            End SyncLock
        Else
            MsgBox("Attempted to clone dissimilar objects", , "LoanObject Clone Failed")
        End If
    End Sub

    ''' <summary>
    ''' Sort order is left entirely to the subclass's CompareWith.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Return CompareWith(obj)
    End Function
End Class
End Namespace
