Namespace VersionAlpha1
    ''' <summary>
    ''' Base for portfolio storage. Derived classes open and close the store, supply objects by ID
    ''' and type, and fill Header, which CustomField reads.
    ''' </summary>
    Public MustInherit Class Portfolio
        ''' <summary>
        ''' The Portfolio Header Object
        ''' </summary>
        ''' <remarks></remarks>
        Protected Header As PortfolioHeader

        ''' <summary>
        ''' A reader for reading an writing binary data.
        ''' </summary>
        ''' <remarks></remarks>
        Protected br As System.IO.BinaryReader
        ''' <summary>
        ''' Left for derived classes to assign, since this class never sets br or bw.
        ''' </summary>
        Protected bw As System.IO.BinaryWriter

        ''' <summary>
        ''' The portfolio output string.
        ''' </summary>
        ''' <remarks></remarks>
        Protected svOutput As String

        ''' <summary>
        ''' Opens the specified portolio.
        ''' </summary>
        ''' <returns>True if successful</returns>
        ''' <remarks>Sub must be Overridden</remarks>
        Public MustOverride Function Open() As Boolean

        ''' <summary>
        ''' Closes the specified portfolio
        ''' </summary>
        ''' <remarks>Sub must be Overridden</remarks>
        Public MustOverride Sub Close()

        ''' <summary>
        ''' Property that gets a specified LoanObject
        ''' </summary>
        ''' <param name="ObjectID">The ID of the object to return</param>
        ''' <param name="ObjectType">The Object Type</param>
        ''' <Value>The objectToSave. If loan Message is nothing, then the object is deleted</Value>
        ''' <returns>The loan object.</returns>
        ''' <remarks>Property must be Overridden.  This abstraction allows for the creation of a LoanObject and other polymorphic type objects.</remarks>
        Public MustOverride Property [LoanObject](ByVal ObjectID As Long, ByVal ObjectType As MLP2ObjectTypes) As LoanObject

        ''' <summary>
        ''' Gets the SQL interpretable SQL string to act as the connection string.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride ReadOnly Property ConnectionString() As String

        ''' <summary>
        ''' Returns the portfolio Output string.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Preferable property to private variable</remarks>
        Public ReadOnly Property Output() As String
            Get

                ' svOutput is set by derived classes and stays Nothing until one does.
                Output = svOutput

            End Get


        End Property

        ''' <summary>
        ''' Sorts records based on a predefined field name.
        ''' </summary>
        ''' <param name="otType">the Type of object to return</param>
        ''' <returns>Returns the ordered array of objects</returns>
        ''' <remarks></remarks>
        Public MustOverride Function SortRecords(ByVal otType As MLP2ObjectTypes) As LoanObject()

        ''' <summary>
        ''' Sorts records based on a Loan Object Field Name.
        ''' </summary>
        ''' <param name="otType">The type of object to ge</param>
        ''' <param name="svFieldName">the Field Name to sort by</param>
        ''' <returns>Returns a sorted array of objects</returns>
        ''' <remarks>If the field names do not match any field name specific formats:
        ''' If name is not unique, then a non specific order will result.
        ''' If an invalid field name is supplied, the original order is returned.</remarks>
        Public Function SortRecords(ByVal otType As MLP2ObjectTypes, ByVal svFieldName As String) As LoanObject()
            ' The override for otType must return an array, not Nothing. An empty array gives an
            ' empty result.
            Dim loUnordered() As LoanObject
            Dim vaSortField() As Object

            'get the ordered object first
            loUnordered = SortRecords(otType)

            ' UBound of an empty array is -1, so the key array is empty too.
            ReDim vaSortField(UBound(loUnordered))

            For j As Integer = 0 To UBound(loUnordered)
                ' The values of the named field become the sort keys, one per object, in the same
                ' order.
                vaSortField(j) = loUnordered(j).Field(svFieldName)
            Next

            ' Sorts the objects in step with their keys. The sort is not stable, so objects with
            ' equal keys come back in no set order. Keys of mixed types that cannot be compared
            ' throw InvalidOperationException.
            Array.Sort(vaSortField, loUnordered)

            Return loUnordered
        End Function

        ''' <summary>
        ''' Returns the label of a custom field from the portfolio header. Borrower, Lender,
        ''' ThirdParty, User and AdditionalFee have fields 1 to 4, while Loan, Payment and Rate have
        ''' fields 1 and 2.
        ''' </summary>
        Public ReadOnly Property CustomField(ByVal ltType As MLP2ObjectTypes, ByVal nvFieldNum As Integer) As String

            Get
                Select Case ltType
                    Case MLP2ObjectTypes.Borrower
                        Select Case nvFieldNum
                            Case 1
                                Return Header.CFBorrower1

                            Case 2
                                Return Header.CFBorrower2

                            Case 3
                                Return Header.CFBorrower3

                            Case 4
                                Return Header.CFBorrower4

                        End Select
                    Case MLP2ObjectTypes.Lender
                        Select Case nvFieldNum
                            Case 1
                                Return Header.CFLender1

                            Case 2
                                Return Header.CFLender2

                            Case 3
                                Return Header.CFLender3

                            Case 4
                                Return Header.CFLender4

                        End Select

                    Case MLP2ObjectTypes.Loan
                        Select Case nvFieldNum
                            Case 1
                                Return Header.CFLoan1

                            Case 2
                                Return Header.CFLoan2

                        End Select
                    Case MLP2ObjectTypes.Payment
                        Select Case nvFieldNum
                            Case 1
                                Return Header.CFPayment1

                            Case 2
                                Return Header.CFPayment2

                        End Select

                    Case MLP2ObjectTypes.Rate
                        Select Case nvFieldNum
                            Case 1
                                Return Header.CFRate1

                            Case 2
                                Return Header.CFRate2

                        End Select
                    Case MLP2ObjectTypes.ThirdParty
                        Select Case nvFieldNum
                            Case 1
                                Return Header.CFThirdParty1

                            Case 2
                                Return Header.CFThirdParty2

                            Case 3
                                Return Header.CFThirdParty3

                            Case 4
                                Return Header.CFThirdParty4

                        End Select
                    Case MLP2ObjectTypes.User
                        Select Case nvFieldNum
                            Case 1
                                Return Header.CFUser1

                            Case 2
                                Return Header.CFUser2

                            Case 3
                                Return Header.CFUser3

                            Case 4
                                Return Header.CFUser4

                        End Select

                    Case MLP2ObjectTypes.AdditionalFee
                        Select Case nvFieldNum
                            Case 1
                                Return Header.CFAdditionalFee1

                            Case 2
                                Return Header.CFAdditionalFee2

                            Case 3
                                Return Header.CFAdditionalFee3

                            Case 4
                                Return Header.CFAdditionalFee4

                        End Select
                End Select
                ' Any other type or field number gives Nothing.
                Return Nothing
            End Get

        End Property

        ''' <summary>
        ''' Loan takes a single constructor argument and the others take two. Types not listed
        ''' return Nothing.
        ''' </summary>
        Public Function CreateObjectInstance(ByVal ObjectType As MLP2ObjectTypes) As LoanObject

            Select Case ObjectType
                Case MLP2ObjectTypes.AdditionalFee
                    Return New AdditionalFee(0, 0)

                Case MLP2ObjectTypes.Borrower
                    Return New Borrower(0, 0)

                Case MLP2ObjectTypes.CustomerContact
                    Return New CustomerContact(0, 0)

                Case MLP2ObjectTypes.Lender
                    Return New Lender(0, 0)

                Case MLP2ObjectTypes.Loan
                    Return New Loan(0)

                Case MLP2ObjectTypes.Payment
                    Return New Payment(0, 0)

                Case MLP2ObjectTypes.Rate
                    Return New Rate(0, 0)

                Case MLP2ObjectTypes.Template
                    Return New Template(0, 0)

                Case MLP2ObjectTypes.TemplateImage
                    Return New TemplateImage(0)

                Case MLP2ObjectTypes.TemplateLongText
                    Return New TemplateLongText(0)

                Case MLP2ObjectTypes.TemplateShape
                    Return New TemplateShape(0)

                Case MLP2ObjectTypes.TemplateTextBox
                    Return New TemplateTextBox(0)

                Case MLP2ObjectTypes.ThirdParty
                    Return New ThirdParty(0, 0)

                Case MLP2ObjectTypes.User
                    Return New User(0, 0)

                Case MLP2ObjectTypes.RegularPayment
                    Return New RegularPayment(0, 0)

            End Select
        End Function

        ''' <summary>
        ''' Protected so that only derived classes can construct a portfolio.
        ''' </summary>
        Protected Sub New()

        End Sub
    End Class

End Namespace
