Namespace MLP1
''' <summary>
''' A synchronized collection class for Money Lender Professional.  Also is Read/Write support (to files) capable.
''' </summary>
Friend Class SyncCollection

    Protected col As New Collection 'the collection itself
    Private par As Object 'the Parent for the collection

    ''' <summary>
    ''' The collection's content class type stored as a TW_MLPClassTypes enumerated value.
    ''' </summary>
    ''' <remarks>The contents must all be of the same class.</remarks>
    Friend nvType As TW_MLPClassTypes

    ''' <summary>
    ''' Creates a new synchronized collection class for a Money Lender Professional sub-file.
    ''' </summary>
    ''' <param name="Parent">The parent that will own these items</param>
    ''' <param name="Type">The type of items this collection contains</param>
    Friend Sub New(ByVal Parent As Object, ByVal Type As TW_MLPClassTypes)
        par = Parent
        nvType = Type
    End Sub

    ''' <summary>
    ''' Adds a SubObject to the end of this collection
    ''' </summary>
    ''' <param name="Item">The SubObject to add</param>
    Friend Sub Add(ByVal Item As SubObject)
        Item.Parent = par
        SyncLock col
            col.Add(Item)
            Item.Index = col.Count
        End SyncLock
    End Sub

    ''' <summary>
    ''' Adds a variable number of SubObjects elements to the collection
    ''' </summary>
    ''' <param name="Item">An array of SubObjects to add</param>
    Friend Sub AddRange(ByVal Item() As SubObject)
        SyncLock col
            Dim io As Integer
            For io = 0 To Item.GetUpperBound(0)
                Item(io).Parent = par
                col.Add(Item(io))
                Item(io).Index = col.Count
            Next io
            Sort()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Removes a SubObject item from the collection
    ''' </summary>
    ''' <param name="Item">The object to remove</param>
    Friend Sub Remove(ByVal Item As SubObject)
        SyncLock col
            col.Remove(Item.Index)
            Dim itmRef As IEnumerator
            itmRef = col.GetEnumerator
            itmRef.Reset()
            Dim io As Integer = 1
            While itmRef.MoveNext
                DirectCast(itmRef.Current, SubObject).Index = io
                io = io + 1
            End While
        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns a specified index from the collection
    ''' </summary>
    ''' <value>The Index of the item to be returned</value>
    ''' <returns>The SubObject stored at the index location specified</returns>
    Default Friend ReadOnly Property Item(ByVal Index As Integer) As SubObject
        Get
            Return col.Item(Index)
        End Get
    End Property

    ''' <summary>
    ''' Returns a specific item stored in the collection based on it's stored key
    ''' </summary>
    ''' <value>The key corresponding to the object to be returned</value>
    ''' <returns>The object found corresponding to the specified key</returns>
    Default Friend ReadOnly Property Item(ByVal Key As String) As SubObject
        Get
            Return col.Item(Key)
        End Get
    End Property

    ''' <summary>
    ''' Returns the total number of SubObjects stored in this collection
    ''' </summary>
    ''' <value>The total number of SubObjects stored in this collection</value>
    Friend ReadOnly Property Count() As Integer
        Get
            Return col.Count
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns the Parent object that these SubObjects belong to
    ''' </summary>
    ''' <value>The Parent that these sub-objects belong to</value>
    ''' <param name="Value">A new Parent object that these sub-objects will belong to</param>
    Friend Property Parent() As Object
        Get
            Return par
        End Get
        Set(ByVal Value As Object)
            par = Value
            Dim itmRef As IEnumerator
            itmRef = col.GetEnumerator
            SyncLock col
                itmRef.Reset()
                Do While itmRef.MoveNext
                    itmRef.Current.Parent = par
                Loop
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' Saves this collection to the specified binary writer.
    ''' </summary>
    ''' <param name="bw">The binary writer that will store the collection</param>
    Friend Sub Write(ByVal bw As IO.BinaryWriter)
        SyncLock col
            bw.Write(col.Count)
            bw.Write(nvType)
            Dim itmRef As IEnumerator
            itmRef = col.GetEnumerator
            itmRef.Reset()
            Do While itmRef.MoveNext
                DirectCast(itmRef.Current, SubObject).Write(bw)
            Loop
        End SyncLock
    End Sub

    ''' <summary>
    ''' Reads this collection from the specified binary reader
    ''' </summary>
    ''' <param name="br">The binary reader that holds the collection</param>
    Friend Sub Read(ByVal br As IO.BinaryReader)
        Dim intCount As Integer = br.ReadInt32 - 1, io As Integer
        Dim nvType As TW_MLPClassTypes = br.ReadByte
        Dim so(intCount) As SubObject
        For io = 0 To intCount
            so(io) = CreateObject()
            so(io).Read(br)
        Next
        SyncLock col
            col.Clear()
            AddRange(so)
            Sort()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns the SyncRoot for this collection (used with the lock mechanism)
    ''' </summary>
    ''' <value>The SyncRoot collection object</value>
    Friend ReadOnly Property SyncRoot() As Object
        Get
            Return col
        End Get
    End Property


    ''' <summary>
    ''' Sorts the collection in ascending alphabetical order
    ''' </summary>
    ''' <remarks>Performed using the Compare property of the contained objects.</remarks>
    Friend Sub Sort()
        Dim scTemp As New SyncCollection(par, nvType)
        SyncLock col
            While col.Count > 0
                Dim soRef As SubObject = col.Item(1), ioRef As Integer = 1
                Dim i As Integer
                For i = 2 To col.Count
                    If soRef.Compare(CType(col.Item(i), SubObject)) = TWComparisonResult.Less Then
                        soRef = col.Item(i)
                        ioRef = i
                    End If
                Next i
                col.Remove(ioRef)
                scTemp.Add(soRef)
            End While
            Dim soItem As SubObject
            For Each soItem In scTemp.col
                col.Add(soItem)
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' Creates a new object of the designated type based on the collection's nvType.
    ''' </summary>
    ''' <returns>A new object of the designated type</returns>
    Private Function CreateObject() As SubObject
        Select Case nvType
            Case TW_MLPClassTypes.Lender
                Return New Lender
            Case TW_MLPClassTypes.Borrower
                Return New Borrower
            Case TW_MLPClassTypes.Loan
                Return New Loan
            Case TW_MLPClassTypes.Payment
                Return New Payment
            Case TW_MLPClassTypes.Rate
                Return New Rate
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Returns the Collection's enumerator
    ''' </summary>
    ''' <returns>An enumerator object</returns>
    Friend Function GetEnumerator() As IEnumerator
            Dim iReturn As IEnumerator
            iReturn = col.GetEnumerator
            Return iReturn
    End Function

End Class
End Namespace
