Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo
    <Serializable(), ComponentModel.Description("A collection of Customer objects."), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)>
    Partial Public Class Customers
        Inherits BusinessObjectCollection
        Implements API.CustomerInfo.ICustomers

        ''' <summary>
        ''' Only code in the same assembly can assign this; the public property is read-only and
        ''' returns Nothing until it is set.
        ''' </summary>
        Friend _FieldsInvolvedInCustomerDuplicateCheck As API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Lets the base restore the collection from serialized data, as the Serializable attribute
        ''' implies.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Set this collections class context in this Initialize method, which
        ''' is used in both "New" (create a new collection of objects), or Fill (create a collection of objects using data from the database).
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name passed to the constructor is kept; the default applies only when the name is
            ' empty.
            If Me.Name.Length = 0 Then Me.Name = "Customers"
            CALNENIXNamespace = NamespaceEnum.CustomerInfo
            _ListInterface = GetType(API.CustomerInfo.ICustomers)
            ' Concrete list and item types are looked up from the interfaces rather than fixed to
            ' this class.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.CustomerInfo.ICustomer)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#Region "Public Methods"
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.CustomerInfo.ICustomer Implements API.CustomerInfo.ICustomers.Item
            Get
                ' Out-of-range indexes, including negatives, return Nothing instead of throwing,
                ' so callers must check the result.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Item = DirectCast(MyBase.Item(nIndex), API.CustomerInfo.ICustomer)
                Else
                    Item = Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Fills the collection from the data store.
        ''' </summary>
        ''' <param name="MasterCustomerId">Business Key = Master Customer Id.</param>
        ''' <param name="SubCustomerId">Business Key = Sub Customer Id.</param>
        ''' <remarks>
        ''' This generated code is a pass thru to the base object.
        ''' </remarks>
        Public Overridable Overloads Sub Fill(MasterCustomerId As System.String, SubCustomerId As System.Int32) Implements API.CustomerInfo.ICustomers.Fill
            ' Clearing the filter first stops criteria from an earlier Fill from being combined
            ' with the new keys.
            Me.Filter.Reset()
            Me.Filter.Add("MasterCustomerId", MasterCustomerId)
            Me.Filter.Add("SubCustomerId", SubCustomerId)
            ' The parameterless Fill loads using the filter built above, so these keys must be in
            ' place before this call.
            Fill()
        End Sub

        ''' <summary>
        ''' Add an already existing item to the collection.
        ''' </summary>
        ''' <param name="Item">The object to be added.</param>
        Public Overloads Function Add(ByVal Item As API.CustomerInfo.ICustomer) As Integer Implements API.CustomerInfo.ICustomers.Add
            MyBase.Add(Item)
            ' The index returned is Count - 1, not a value from the base Add; after adding to a
            ' collection of three items it returns 3.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Add a new object to the collection.
        ''' </summary>
        ''' <returns>The object added to the collection.</returns>
        Public Shadows Function AddNew() As API.CustomerInfo.ICustomer Implements API.CustomerInfo.ICustomers.AddNew
            Return DirectCast(MyBase.AddNew, API.CustomerInfo.ICustomer)
        End Function

        ''' <summary>
        ''' Create a new, unsaved object that is not a part of the collection.
        ''' </summary>
        ''' <returns>The newly created object.</returns>
        ''' <remarks>New objects have not been added to the database, and hence are 
        ''' not yet a part of the collection.</remarks>
        Public Shadows Function CreateNew() As API.CustomerInfo.ICustomer Implements API.CustomerInfo.ICustomers.CreateNew
            Dim item As IBusinessObject
            item = MyBase.BaseCreateNew
            ' Set after BaseCreateNew returns, so every object from this method reports itself as
            ' new even though it is not in the collection.
            item.IsNewObjectFlag = True
            Return DirectCast(item, API.CustomerInfo.ICustomer)
        End Function

        ''' <summary>
        ''' Remove an object from the collection.
        ''' </summary>
        ''' <param name="Item">The object to be removed.</param>
        Public Shadows Sub Remove(ByVal Item As API.CustomerInfo.ICustomer) Implements API.CustomerInfo.ICustomers.Remove
            MyBase.Remove(Item)
        End Sub


#End Region

#Region "Sub Collections"
        Public Overridable ReadOnly Property FieldsInvolvedInCustomerDuplicateCheck As API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails Implements API.CustomerInfo.ICustomers.FieldsInvolvedInCustomerDuplicateCheck
            Get
                Return Me._FieldsInvolvedInCustomerDuplicateCheck
            End Get
        End Property

#End Region

#Region "ClassMethods"

        ''' <summary>
        ''' These class methods always throw here; callers need an override that implements them.
        ''' </summary>
        Public Overridable Function CreateNewSubCustomer(ByVal MasterCustomerId As String) As API.CustomerInfo.ICustomer Implements API.CustomerInfo.ICustomers.CreateNewSubCustomer
            Throw New NotImplementedException(" CreateNewSubCustomer is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Public Overridable Function GetPotentialMatchCustomers(ByVal LastName As String, ByVal FirstName As String, ByVal Email As String, ByVal State As String, ByVal City As String, ByVal FormattedAddress As String) As String() Implements API.CustomerInfo.ICustomers.GetPotentialMatchCustomers
            Throw New NotImplementedException(" GetPotentialMatchCustomers is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Public Overridable Function SSODeleteDuplicateCustomers(ByVal TrsJobId As Long, ByVal Customers() As Tuple(Of String, Integer), Optional ByVal RetainedCustomer As API.CustomerInfo.ICustomer = Nothing) As Boolean Implements API.CustomerInfo.ICustomers.SSODeleteDuplicateCustomers
            Throw New NotImplementedException(" SSODeleteDuplicateCustomers is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region

    End Class
End Namespace
