' Describes a lender record on top of LoanObject. The constructor records the object ID and type,
' then InitializeFields registers each named field with its data type and a length (or, for the
' logo, an image size) through AddField. Values are then read through the object's default
' indexer, as in Me("Company"). ToString builds a display name that prefers the company and falls
' back to the payee, and CompareWith sorts lenders by that name.
Imports System.Drawing
Namespace VersionAlpha1
Public Class Lender
    Inherits LoanObject

    ''' <summary>
    ''' The ID and type are set before InitializeFields runs, so both are in place while the fields
    ''' are added; ObjectID is 0 when the caller omits it.
    ''' </summary>
    Public Sub New(Optional Offset As Int64 = 0, Optional ObjectID As Int64 = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.Lender
        InitializeFields()
    End Sub

    ''' <summary>
    ''' Text fields pass a maximum length as the third argument, e.g. 150 for PayableTo and 2 for
    ''' M2CycleCode. The date field passes none, and the logo passes a 250 by 75 Size instead of a
    ''' length.
    ''' </summary>
    Public Overrides Sub InitializeFields()
        ' These are the primary columns, always present
        AddField("PayableTo", MLP2BaseDataTypes.TextDataType, 150)
        AddField("Company", MLP2BaseDataTypes.TextDataType, 150)
        ' Contact methods
        AddField("ServicePhone", MLP2BaseDataTypes.TextDataType, 50)
        AddField("OtherPhone", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Fax", MLP2BaseDataTypes.TextDataType, 50)
        AddField("EmailAddress", MLP2BaseDataTypes.TextDataType, 50)
        ' These are to get the physical, mailing addresses
        AddField("PhysicalAddress", MLP2BaseDataTypes.TextDataType, 80)
        AddField("PhysicalAddress2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("PhysicalCity", MLP2BaseDataTypes.TextDataType, 80)
        AddField("PhysicalState", MLP2BaseDataTypes.TextDataType, 50)
        AddField("PhysicalCountry", MLP2BaseDataTypes.TextDataType, 50)
        AddField("PhysicalPostalCode", MLP2BaseDataTypes.TextDataType, 30)
        AddField("MailingAddress", MLP2BaseDataTypes.TextDataType, 80)
        AddField("MailingAddress2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("MailingCity", MLP2BaseDataTypes.TextDataType, 80)
        AddField("MailingState", MLP2BaseDataTypes.TextDataType, 50)
        AddField("MailingCountry", MLP2BaseDataTypes.TextDataType, 50)
        AddField("MailingPostalCode", MLP2BaseDataTypes.TextDataType, 30)
        ' Additional primary columns
        AddField("M2IDNumber", MLP2BaseDataTypes.TextDataType, 20)
        AddField("M2OldIDNumber", MLP2BaseDataTypes.TextDataType, 20)
        AddField("M2CycleCode", MLP2BaseDataTypes.TextDataType, 2)
        AddField("M2ActivityDate", MLP2BaseDataTypes.DateTimeDataType)

        ' Credit agency IDs to be used when the agency needs to be referenced
        AddField("InnovisID", MLP2BaseDataTypes.TextDataType, 10)
        AddField("EquifaxID", MLP2BaseDataTypes.TextDataType, 10)
        AddField("ExperianID", MLP2BaseDataTypes.TextDataType, 5)
        AddField("TransUnionID", MLP2BaseDataTypes.TextDataType, 10)
        ' Custom fields
        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom3", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom4", MLP2BaseDataTypes.TextDataType, 50)
        ' Other details
        AddField("Notes", MLP2BaseDataTypes.TextDataType, 500)
        ' Logo
        AddField("Logo", MLP2BaseDataTypes.ImageType, New Size(250, 75))
    End Sub

    Public Overrides ReadOnly Property ToString As String
        Get
            ' Len returns 0 for both an empty string and Nothing, so a lender with no company
            ' shows its PayableTo value. With Company set to "Acme Bank" the result is "Acme Bank"
            ' whatever PayableTo holds.
            If Len(Me("Company")) > 0 Then
                Return Me("Company")
            Else
                Return Me("PayableTo")
            End If
        End Get
    End Property

    Friend Overrides Function CompareWith(obj As Object) As Integer
        ' OtherName starts as this lender's own name, so an argument that is not a LoanObject
        ' compares equal and returns 0. Any LoanObject supplies its name through its own ToString,
        ' and names compare as strings, e.g. "Acme" against "Beta" gives -1.
        Dim OtherName As String = ToString
        If TypeOf obj Is LoanObject Then OtherName = DirectCast(obj, LoanObject).ToString
        If ToString > OtherName Then
            Return 1
        ElseIf ToString < OtherName Then
            Return -1
        Else
            Return 0
        End If
    End Function

End Class
End Namespace
