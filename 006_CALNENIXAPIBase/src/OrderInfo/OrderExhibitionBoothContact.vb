' Adds behaviour to the generated booth contact record for an exhibition order line. The contact
' type list is built from customer relationship types whose FOR_RECORD_TYPE matches the ship
' customer's record type, and it is kept until that record type changes. Once the contact is
' linked to a customer through MasterCustomerId, its name, email, fax and phone are locked. The
' lock is reapplied when the ID is set, when a row is built and after a fill.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace OrderInfo

    <Serializable()> _
    Public Class OrderExhibitionBoothContact
        Inherits CALNENIX.API.Generated.OrderInfo.OrderExhibitionBoothContact


#Region " Local Variables "

        ''' <summary>
        ''' Holds the record type that the cached ContactTypeList was built for; it stays empty
        ''' until a list has been built.
        ''' </summary>
        Private _ExistingRecordType As String = String.Empty

        Private _MastCustSubCustID As String = String.Empty

#End Region


#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

        Public Sub New()
            MyBase.New()
        End Sub 'New

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub 'New

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub 'New

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region


        Public Overrides Property ContactTypeList() As ICodeList
            Get
                ' Rebuilds the list when none exists, when it is empty, or when the ship
                ' customer's record type differs from the one the cache was built for.
                If MyBase.ContactTypeList Is Nothing OrElse MyBase.ContactTypeList.Count < 1 OrElse OrderDetailInfo.ShipCustomer.RecordType <> _ExistingRecordType Then
                    Dim rs As ICodeList
                    Dim custRelationshipTypes As ICustomerRelationshipTypes

                    Dim whereStr As New System.Text.StringBuilder

                    rs = New CodeList

                    'get customers relationship types
                    custRelationshipTypes = CType(GetCollection(Enumerations.NamespaceEnum.CustomerInfo, "CustomerRelationshipTypes"), ICustomerRelationshipTypes)
                    With custRelationshipTypes
                        whereStr.Append(" FOR_RECORD_TYPE like " & CALNENIX.Common.Functions.QuoteString("%" & OrderDetailInfo.ShipCustomer.RecordType & "%"))
                        .Filter.Add(New FilterItem(whereStr.ToString()))
                        .Fill()
                    End With

                    ' When no relationship types match, neither the list nor the remembered record
                    ' type changes, so the next read queries again.
                    If CType(custRelationshipTypes, IBusinessObjectCollection).Count > 0 Then
                        'loop through and populate the codelist
                        For row As Integer = 0 To CType(custRelationshipTypes, IBusinessObjectCollection).Count - 1
                            rs.Add(custRelationshipTypes(row).RelationshipType, custRelationshipTypes(row).Description)
                        Next

                        MyBase.ContactTypeList = rs
                        _ExistingRecordType = OrderDetailInfo.ShipCustomer.RecordType
                    End If
                End If
                Return MyBase.ContactTypeList
            End Get
            Set(ByVal Value As ICodeList)
                MyBase.ContactTypeList = Value
            End Set
        End Property

        Public Overrides ReadOnly Property MastCustSubCustID() As String
            Get
                If Not String.IsNullOrEmpty(Me.MasterCustomerId) Then
                    ' Joins the two IDs with a hyphen, so master 000123 and sub 0 give 000123-0;
                    ' without a master ID the result is empty even if a sub ID is set.
                    Return Me.MasterCustomerId & "-" & Me.SubCustomerId
                Else
                    Return String.Empty
                End If

            End Get
        End Property

        Public Overrides Property MasterCustomerId() As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(ByVal Value As String)
                MyBase.MasterCustomerId = Value
                'make fields read only since edits to phone contacts 
                'should be done on member detail screen
                MakeFieldsReadOnly()
            End Set
        End Property

#Region " Public Events "
        ''' <summary>
        ''' A freshly built row gets the same lock state as a loaded one.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            'make fields read only since edits to phone contacts 
            'should be done on member detail screen
            MakeFieldsReadOnly()
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            'make fields read only since edits to phone contacts 
            'should be done on member detail screen
            MakeFieldsReadOnly()
        End Sub


#End Region

#Region " Private Functions "

        Private Sub MakeFieldsReadOnly()

            ' The fields are unlocked again when MasterCustomerId is cleared, so setting it back
            ' to empty makes the contact editable.
            Dim setReadOnly As Boolean = Not String.IsNullOrEmpty(Me.MasterCustomerId)
            Me.ReadOnly("ContactName") = setReadOnly
            Me.ReadOnly("ContactEmail") = setReadOnly
            Me.ReadOnly("ContactFax") = setReadOnly
            Me.ReadOnly("ContactPhone") = setReadOnly

        End Sub
#End Region

    End Class
End Namespace
