' Defines the lender record as a LoanObject that holds payee, contact, address, identifier, custom
' and note text fields plus a logo image. The constructor sets the object ID and type and then
' declares the fields through InitializeFields. ToString turns the record into a display name, and
' CompareWith orders lenders by comparing those display names.
Namespace MLP2
Public Class Lender
    Inherits LoanObject

    ''' <summary>
    ''' The ID and object type are set before InitializeFields runs, so they are in place when the
    ''' fields are declared.
    ''' </summary>
    Sub New(Optional Offset As Long = 0, Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.Lender
        InitializeFields()
    End Sub
    Public Overrides Sub InitializeFields()

        ' Each AddField call gives a field name, a base data type and, for text fields, a number
        ' that differs per field.
        AddField("PayableTo", MLP2BaseDataTypes.TextDataType, 150)
        AddField("Company", MLP2BaseDataTypes.TextDataType, 150)
        AddField("ServicePhone", MLP2BaseDataTypes.TextDataType, 50)
        AddField("OtherPhone", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Fax", MLP2BaseDataTypes.TextDataType, 50)
        AddField("EmailAddress", MLP2BaseDataTypes.TextDataType, 50)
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

        AddField("M2IDNumber", MLP2BaseDataTypes.TextDataType, 20)
        AddField("M2OldIDNumber", MLP2BaseDataTypes.TextDataType, 20)
        AddField("M2CycleCode", MLP2BaseDataTypes.TextDataType, 2)
        AddField("M2ActivityDate", MLP2BaseDataTypes.DateTimeDataType)

        AddField("InnovisID", MLP2BaseDataTypes.TextDataType, 10)
        AddField("EquifaxID", MLP2BaseDataTypes.TextDataType, 10)
        AddField("ExperianID", MLP2BaseDataTypes.TextDataType, 5)
        AddField("TransUnionID", MLP2BaseDataTypes.TextDataType, 10)

        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom3", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom4", MLP2BaseDataTypes.TextDataType, 50)

        AddField("Notes", MLP2BaseDataTypes.TextDataType, 500)
        ' The logo is the only non-text, non-date field here, and it is declared with a Size of
        ' 250 by 75 instead of a number.
        AddField("Logo", MLP2BaseDataTypes.ImageType, New Size(250, 75))
    End Sub

    Public Overrides ReadOnly Property ToString() As String
        Get
            ' Company is preferred as the display name; when it is empty, PayableTo is used, so a
            ' lender with no company still shows a name.
            If Len(Me("Company")) > 0 Then
                Return Me("Company")
            Else
                Return Me("PayableTo")
            End If
        End Get
    End Property

    Friend Overrides Function CompareWith(obj As Object) As Integer
        ' Lenders are ordered by their ToString text, so the sort key is Company or, when Company
        ' is blank, PayableTo; the argument is cast to LoanObject, and equal names return 0.
        If Me.ToString > CType(obj, LoanObject).ToString Then
            Return 1
        ElseIf Me.ToString < CType(obj, LoanObject).ToString Then
            Return -1
        Else
            Return 0
        End If

    End Function
End Class
End Namespace
