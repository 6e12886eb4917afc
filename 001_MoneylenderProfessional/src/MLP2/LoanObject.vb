Namespace MLP2
''' <summary>
''' Base for every stored record: each subclass registers its fields through AddField, and Read and
''' Write walk colFields in the order they were added, so a field's position is part of the binary
''' format.
''' </summary>
Public MustInherit Class LoanObject
	Implements IComparable
	Protected nvObjectID As Long = 0
	Protected bDeleted As Boolean = False
	''' <summary>
	''' The Int64 ObjectID alone accounts for 8 of these bytes.
	''' </summary>
	Protected nvByteLength As Integer = 10		'Includes Object ID, ObjectType, and DeleteStatus
	Protected otType As MLP2ObjectTypes
	Protected usrLocked As User = Nothing
	Protected byLockState As Boolean = False
	Protected svTitle As String
	Protected svDisplay As String
	''' <summary>
	''' Keyed by field name and 1-based like every VB Collection; colNames keeps the same names in
	''' the same order.
	''' </summary>
	Protected colFields As Collection = New Collection
	Protected colNames As Collection = New Collection

	Public MustOverride Sub InitializeFields()
	Public MustOverride ReadOnly Property ToString As String
	Friend MustOverride Function CompareWith(obj As Object) As Integer

	''' <summary>
	''' Size is read differently by type: text fields take it as an Integer length and image fields
	''' as a Size, while any other type ignores it. Each field receives the current nvByteLength
	''' when it is created.
	''' </summary>
	Protected Sub AddField(Name$, Type As MLP2BaseDataTypes, Optional Size As Object = Nothing)
		Dim lfAdd As LoanField
		Select Case Type
			Case MLP2BaseDataTypes.TextDataType
				lfAdd = New LoanField(Me, Name, Type, nvByteLength, CInt(Size))
			Case MLP2BaseDataTypes.ImageType, MLP2BaseDataTypes.GrayscaleImageType
				lfAdd = New LoanField(Me, Name, Type, nvByteLength, CType(Size, Size))
			Case Else
				lfAdd = New LoanField(Me, Name, Type, nvByteLength)
		End Select

		' Adding a second field under an existing name throws, because Collection keys must be
		' unique.
		colFields.Add(lfAdd, lfAdd.Name)
		colNames.Add(lfAdd.Name)
	End Sub

	Public Property ObjectID As Long
		Get
			Return nvObjectID
		End Get
		Set(value As Long)
			nvObjectID = value
		End Set
	End Property

	Public ReadOnly Property ObjectType() As MLP2ObjectTypes
		Get
			Return otType
		End Get
	End Property

	Public ReadOnly Property Title() As String
		Get
			Return svTitle
		End Get
	End Property

	Public ReadOnly Property Display() As String
		Get
			Return svDisplay
		End Get
	End Property

	Public ReadOnly Property ByteLength%()
		Get
			Return nvByteLength
		End Get
	End Property

	Public Sub Delete()
		bDeleted = True
	End Sub

	Public Sub Undelete()
		bDeleted = False
	End Sub

	Public Sub New()

	End Sub

	''' <summary>
	''' This must read back exactly what Write produced: the ID, the type byte, the deleted flag,
	''' then each field in collection order; any mismatch shifts every later value in the stream.
	''' </summary>
	Public Sub ReadAll(br As IO.BinaryReader, bOptimize As Boolean)
		nvObjectID = br.ReadInt64
		otType = br.ReadByte
		bDeleted = br.ReadBoolean
		' Locking colFields keeps this enumeration consistent with Write and Clone, which take the
		' same lock.
		SyncLock colFields
			With colFields.GetEnumerator
				.Reset()
				Do While .MoveNext
					DirectCast(.Current, LoanField).Read(br, bOptimize)
				Loop
			End With
		End SyncLock
	End Sub

	Public Sub Write(bw As IO.BinaryWriter, bOptimize As Boolean)
		bw.Write(nvObjectID)
		bw.Write(otType)
		bw.Write(bDeleted)
		SyncLock colFields
			With colFields.GetEnumerator
				.Reset()
				Do While .MoveNext
					DirectCast(.Current, LoanField).Write(bw, bOptimize)
				Loop
			End With
		End SyncLock
	End Sub

	''' <summary>
	''' Integer indexes count from 1, and an unknown index or name raises an error instead of
	''' returning Nothing.
	''' </summary>
	Default Public Property Item(Field As Integer)
		<System.Diagnostics.DebuggerStepThrough()> Get
			Return colFields(Field).Value
		End Get
		<System.Diagnostics.DebuggerStepThrough()> Set(value)
			colFields(Field).Value = value
		End Set
	End Property

	Default Public Property Item(Field As String)
		<System.Diagnostics.DebuggerStepThrough()> Get
			Return colFields(Field).Value
		End Get
		<System.Diagnostics.DebuggerStepThrough()> Set(value)
			colFields(Field).Value = value
		End Set
	End Property

	Public ReadOnly Property Field(FieldName As String) As LoanField
		<System.Diagnostics.DebuggerStepThrough()> Get
			Return colFields(FieldName)
		End Get
	End Property

	Public ReadOnly Property Field(FieldIndex As Integer) As LoanField
		<System.Diagnostics.DebuggerStepThrough()> Get
			Return colFields(FieldIndex)
		End Get
	End Property

	Public ReadOnly Property FieldCount() As Integer
		Get
			Return colFields.Count
		End Get
	End Property


	''' <summary>
	''' Copies the ID, the type and every field's raw value by name into an existing object; the
	''' recipient must therefore define the same field names. A Nothing recipient or a different
	''' ObjectType shows a message box and leaves the recipient unchanged, without throwing.
	''' </summary>
	Public Sub Clone(objValueRecipient As LoanObject)
		If IsNothing(objValueRecipient) Then
			MsgBox("Attempted to clone to non-existent object", , "LoanObject Clone Failed")
			Exit Sub
		Else
			If objValueRecipient.ObjectType = ObjectType Then
				SyncLock colFields
					objValueRecipient.ObjectID = ObjectID						'Assign object ID
					objValueRecipient.otType = otType
					For n As Integer = 1 To colFields.Count
						objValueRecipient.Field(Field(n).Name).RawValue = Field(n).RawValue
					Next
				End SyncLock
			Else
				MsgBox("Attempted to clone dissimilar objects", , "LoanObject Clone Failed")
			End If
		End If
	End Sub

	''' <summary>
	''' Sorting through IComparable is passed on to each subclass's CompareWith.
	''' </summary>
	Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
		Return CompareWith(obj)
	End Function
End Class
End Namespace
