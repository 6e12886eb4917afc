' Keeps an in-memory index of stored objects as parallel arrays, where each position holds an
' object ID, its offset, a lock flag and one value per sub-index. Lookups by ID use a linear
' Array.IndexOf search, and the position found is used in every parallel array, so adding and
' removing must grow or shrink all of them together. Write and Read store IDs, offsets and
' sub-index values in a fixed binary layout. Lock flags are not written and come back as False
' after a Read.
Namespace MLP2
Public Class IndexList

    Private p As Collection 'Die Datenfelder sind oeffentlich (fuer schnellen Zugriff), sollen aber nur von au√üen gelesen, aber nicht geschrieben werden

    Public ObjectID() As Long = New Long(-1) {}
    Public ObjectOffset() As Long = New Long(-1) {}
    Public ObjectLockState() As Boolean = New Boolean(-1) {}

    Public MaxID As Long = 0
    Public ObjectLength As Long = 0

    ''' <summary>
    ''' Jagged array with one inner array per sub-index, and each inner array runs parallel to
    ''' ObjectID.
    ''' </summary>
    Private SubIndexes As Long()() = New Long(-1)() {}


    ''' <summary>
    ''' SubValues must hold at least SubIndexCount entries, because entry idx goes into sub-index
    ''' idx.
    ''' </summary>
    Public Sub AddItem(ID As Long, Offset As Long, SubValues() As Long)
        Dim UB As Long = ObjectID.GetUpperBound(0)

        UB += 1

        ReDim Preserve ObjectID(UB)
        ReDim Preserve ObjectOffset(UB)
        ReDim Preserve ObjectLockState(UB)

        ObjectID(UB) = ID
        ObjectOffset(UB) = Offset
        ObjectLockState(UB) = False
        ' MaxID only grows, so it still holds the highest ID ever added after that item is
        ' removed.
        MaxID = Math.Max(MaxID, ID)

        If SubIndexes.GetUpperBound(0) >= 0 Then
            For idx As Integer = 0 To SubIndexes.GetUpperBound(0)
                ReDim Preserve SubIndexes(idx)(UB)
                SubIndexes(idx)(UB) = SubValues(idx)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Returns -1 when the ID is not present.
    ''' </summary>
    Default Public ReadOnly Property GetOffset(ID As Long) As Long
        Get
            Dim KeyIdx As Long = Array.IndexOf(ObjectID, ID)
            If KeyIdx >= 0 Then
                GetOffset = ObjectOffset(KeyIdx)
            Else
                GetOffset = -1
            End If
        End Get
    End Property

    ''' <summary>
    ''' An unknown ID reads as False, and setting a value for it does nothing.
    ''' </summary>
    Public Property LockState(ID As Long) As Boolean
        Get
            Dim KeyIdx As Long = Array.IndexOf(ObjectID, ID)
            If KeyIdx >= 0 Then
                LockState = ObjectLockState(KeyIdx)
            Else
                LockState = False
            End If
        End Get
        Set(ByVal Value As Boolean)
            Dim KeyIdx As Long = Array.IndexOf(ObjectID, ID)
            If KeyIdx >= 0 Then
                ObjectLockState(KeyIdx) = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' The layout is two Int32 upper bounds, then an ID and offset pair of Int64 values per object,
    ''' then each sub-index's values in object order.
    ''' </summary>
    Public Sub Write(bw As IO.BinaryWriter)
        bw.Write(Me.ObjectID.GetUpperBound(0))
        bw.Write(Me.SubIndexes.GetUpperBound(0))

        For sidx As Integer = 0 To Me.ObjectID.GetUpperBound(0) Step 1  'ID und Position nach Datei kopieren
            bw.Write(Me.ObjectID(sidx))
            bw.Write(Me.ObjectOffset(sidx))
        Next

        For sti As Integer = 0 To Me.SubIndexes.GetUpperBound(0) Step 1
            For tid As Integer = 0 To Me.ObjectID.GetUpperBound(0)
                bw.Write(Me.SubIndexes(sti)(tid))
            Next
        Next
    End Sub

    Public Sub Read(br As IO.BinaryReader)
        Dim adUB As Integer = br.ReadInt32          'Obergrenze aktuelles Array abrufen
        Dim stUB As Integer = br.ReadInt32 'Untersetzungen

        If adUB < -1 OrElse stUB < -1 Then
            Throw New IO.InvalidDataException()
        End If
        If br.BaseStream.CanSeek Then
            ' Every value after the header is an Int64 of 8 bytes.
            Dim remainingValues As Long = (br.BaseStream.Length - br.BaseStream.Position) \ 8
            ' Each object needs its ID, its offset and stUB+1 sub-index values, which makes stUB+3
            ' values. For example, adUB=1 and stUB=0 need 2*3=6 values, which is 48 bytes.
            If (CLng(adUB) + 1) * (CLng(stUB) + 3) > remainingValues Then
                Throw New IO.EndOfStreamException()
            End If
        End If

        ReDim Preserve Me.ObjectID(adUB)
        ReDim Preserve Me.ObjectOffset(adUB)
        ReDim Preserve Me.ObjectLockState(adUB)

        For sidx As Integer = 0 To adUB Step 1
            Me.ObjectID(sidx) = br.ReadInt64
            Me.ObjectOffset(sidx) = br.ReadInt64
            Me.ObjectLockState(sidx) = False
            ' The new IDs are combined with whatever MaxID already held.
            Me.MaxID = Math.Max(Me.MaxID, Me.ObjectID(sidx))
        Next

        ReDim Me.SubIndexes(stUB)
        For sti As Integer = 0 To stUB
            ReDim Me.SubIndexes(sti)(adUB)
            For tid As Integer = 0 To adUB
                Me.SubIndexes(sti)(tid) = br.ReadInt64
            Next
        Next

    End Sub


    Public ReadOnly Property GetUpperBound As Long
        Get
            GetUpperBound = UBound(ObjectID)
        End Get
    End Property

    Public ReadOnly Property OffsetByIndex(nvIndex As Long) As Long
        Get
            OffsetByIndex = ObjectOffset(nvIndex)
        End Get
    End Property

    ''' <summary>
    ''' nvSubIndex is 1-based. An unknown ID reads as 0, and setting a value for it does nothing.
    ''' </summary>
    Public Property SubIndex(nvSubIndex As Integer, ID As Long) As Long
        Get
            Dim KeyIdx As Long = Array.IndexOf(ObjectID, ID)
            If KeyIdx >= 0 Then
                SubIndex = SubIndexes(nvSubIndex - 1)(KeyIdx)
            Else
                SubIndex = 0
            End If
        End Get
        Set(value As Long)
            Dim KeyIdx As Long = Array.IndexOf(ObjectID, ID)
            If KeyIdx >= 0 Then
                SubIndexes(nvSubIndex - 1)(KeyIdx) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a 2-by-n array with the matching IDs in row 0 and their offsets in row 1. It has
    ''' zero columns when no entry matches.
    ''' </summary>
    Public ReadOnly Property ReverseSubIndexToIDs(nvSubIndex As Integer, nvValue As Long) As Long(,)
        Get
            Dim TGT(1, -1) As Long

            For xy As Integer = 0 To SubIndexes(nvSubIndex - 1).GetUpperBound(0)
                If SubIndexes(nvSubIndex - 1)(xy) = nvValue Then
                    ReDim Preserve TGT(1, TGT.GetUpperBound(1) + 1)
                    TGT(0, TGT.GetUpperBound(1)) = ObjectID(xy)
                    TGT(1, TGT.GetUpperBound(1)) = ObjectOffset(xy)
                End If
            Next

            ReverseSubIndexToIDs = TGT
        End Get
    End Property

    Public Property SubIndexCount As Integer
        Get
            Return SubIndexes.GetUpperBound(0) + 1
        End Get
        Set(value As Integer)
            ' Every existing sub-index value is discarded, and each sub-index starts as an empty
            ' array.
            ReDim SubIndexes(value - 1)
            For xy As Integer = 0 To value - 1
                ReDim SubIndexes(xy)(-1)
            Next
        End Set
    End Property

    Public Sub RemoveItem(ID As Long)
        Dim KeyIdx As Long = Array.IndexOf(ObjectID, ID)
        Call ChangeArray(ObjectOffset, KeyIdx)
        Call ChangeArray(ObjectLockState, KeyIdx)
        For cx As Integer = 0 To SubIndexes.GetUpperBound(0)
            Call ChangeArray(SubIndexes(cx), KeyIdx)
        Next
        ' ObjectID is shrunk last because ChangeArray sizes its result from ObjectID's current
        ' upper bound. Shrinking it earlier would cut every other array by one more element.
        Call ChangeArray(ObjectID, KeyIdx)
    End Sub

    ''' <summary>
    ''' Drops element pos. For example, with UB=3 and pos=1, TGT gets 3 slots, arr(0) is copied
    ''' first, and then arr(2) and arr(3) move down to slots 1 and 2.
    ''' </summary>
    Private Overloads Sub ChangeArray(ByRef arr As Long(), pos As Integer)
        Dim UB As Integer = ObjectID.GetUpperBound(0)
        Dim TGT(UB - 1) As Long

        Array.Copy(arr, TGT, pos)
        Array.Copy(arr, pos + 1, TGT, pos, UB - pos)

        arr = TGT
    End Sub

    Private Overloads Sub ChangeArray(ByRef arr As Boolean(), pos As Integer)
        Dim UB As Integer = ObjectID.GetUpperBound(0)
        Dim TGT(UB - 1) As Boolean

        Array.Copy(arr, TGT, pos)
        Array.Copy(arr, pos + 1, TGT, pos, UB - pos)

        arr = TGT
    End Sub

    Public Sub UnlockAll()
        For b As Long = 0 To ObjectLockState.Length - 1
            ObjectLockState(b) = False
        Next
    End Sub


End Class
End Namespace
