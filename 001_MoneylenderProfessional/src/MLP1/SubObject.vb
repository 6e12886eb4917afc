Namespace MLP1
''' <summary>
''' A sub-object is the primary object of Money Lender Professional.
''' </summary>
Friend MustInherit Class SubObject

    ''' <summary>
    ''' The object's parent object
    ''' </summary>
    Friend Parent As Object

    ''' <summary>
    ''' The object's index within the parent's collection
    ''' </summary>
    Friend Index As Integer

    ''' <summary>
    ''' The tree node associated with this object
    ''' </summary>
    Friend Node As TreeNode

    ''' <summary>
    ''' Reads an object from a binary reader
    ''' </summary>
    ''' <param name="br">The reader to retrieve data from</param>
    Friend MustOverride Sub Read(ByVal br As IO.BinaryReader)

    ''' <summary>
    ''' Writes an object to a binary writer
    ''' </summary>
    ''' <param name="bw">The writer to output data to</param>
    Friend MustOverride Sub Write(ByVal bw As IO.BinaryWriter)

    ''' <summary>
    ''' Compares two objects of this class to each other
    ''' </summary>
    ''' <param name="SecondValue">The value of the object to compare to</param>
    ''' <returns>An enumerated value indicating the result of the comparison (this value is greater, equal, or less)</returns>
    Default Friend MustOverride ReadOnly Property Compare(ByVal SecondValue As SubObject) As TWComparisonResult

    ''' <summary>
    ''' Returns the type of this object as an enumerated value
    ''' </summary>
    ''' <value>The enumerated constant value indicating this object's type</value>
    Friend MustOverride ReadOnly Property MLPType() As TW_MLPClassTypes

End Class
End Namespace
