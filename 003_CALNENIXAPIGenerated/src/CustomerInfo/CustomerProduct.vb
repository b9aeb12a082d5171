' Represents one customer product record as a business object. Each typed property reads and
' writes a named field through the inherited Getter and Setter, so field storage lives in
' BusinessObject and this class only maps names to types. The audit fields, ConcurrencyId and
' OrderExhibitionBoothProducts have getters only. Both category codes are exposed twice: as ICode
' objects, and as strings whose setters turn the text into a code object and store it through the
' object property. PropertyDescriptors gives data binding the bindable properties in a fixed
' display order.
Namespace CustomerInfo
    <Serializable> _
    <System.ComponentModel.Description("Customer Product")> _
    Public Class CustomerProduct
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.CustomerInfo.ICustomerProduct


        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' Passes Nothing for the DataRow, unlike the two-argument constructor below, which
            ' hands an existing row to the base.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, _
                        ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                        ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization constructor: passes the serialized state to the base so the object
            ' can be rebuilt from a stream.
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Tells the base which collection class holds objects of this type. It returns the
                ' generated CustomerProducts class, not an interface.
                Return GetType(CALNENIX.API.Generated.CustomerInfo.CustomerProducts)
            End Get
        End Property

        Public Overridable Property [CustomerProductId]() As Long Implements CALNENIX.API.CustomerInfo.ICustomerProduct.CustomerProductId
            Get
                ' The field-name strings passed to Getter and Setter must match the names the base
                ' stores. Renaming a property without its string leaves it reading the old field.
                Return Getter("CustomerProductId")
            End Get
            Set(ByVal Value As Long)
                Setter("CustomerProductId", Value)
            End Set
        End Property


        Public Overridable Property [MasterCustomerId]() As String Implements CALNENIX.API.CustomerInfo.ICustomerProduct.MasterCustomerId
            Get
                Return Getter("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property


        Public Overridable Property [SubCustomerId]() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerProduct.SubCustomerId
            Get
                Return Getter("SubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property


        Public Overridable Property [ProductBrandName]() As String Implements CALNENIX.API.CustomerInfo.ICustomerProduct.ProductBrandName
            Get
                Return Getter("ProductBrandName")
            End Get
            Set(ByVal Value As String)
                Setter("ProductBrandName", Value)
            End Set
        End Property


        Public Overridable Property [DirectoryDescription]() As String Implements CALNENIX.API.CustomerInfo.ICustomerProduct.DirectoryDescription
            Get
                Return Getter("DirectoryDescription")
            End Get
            Set(ByVal Value As String)
                Setter("DirectoryDescription", Value)
            End Set
        End Property


        Public Overridable Property [DefaultToShowsFlag]() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerProduct.DefaultToShowsFlag
            Get
                Return Getter("DefaultToShowsFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("DefaultToShowsFlag", Value)
            End Set
        End Property


        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, so code using
        ''' this class can read them but not assign them.
        ''' </summary>
        Public Overridable ReadOnly Property [AddedBy]() As String Implements CALNENIX.API.CustomerInfo.ICustomerProduct.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property


        Public Overridable ReadOnly Property [AddedOn]() As Date Implements CALNENIX.API.CustomerInfo.ICustomerProduct.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property


        Public Overridable ReadOnly Property [ChangedBy]() As String Implements CALNENIX.API.CustomerInfo.ICustomerProduct.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property


        Public Overridable ReadOnly Property [ChangedOn]() As Date Implements CALNENIX.API.CustomerInfo.ICustomerProduct.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property


        Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements CALNENIX.API.CustomerInfo.ICustomerProduct.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property


        Public Overridable ReadOnly Property [OrderExhibitionBoothProducts]() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothProducts Implements CALNENIX.API.CustomerInfo.ICustomerProduct.OrderExhibitionBoothProducts
            Get
                ' Also read-only. It returns the value the base holds under this name, typed as
                ' the booth-product collection interface. It is not among the names ordered in
                ' PropertyDescriptors.
                Return Getter("OrderExhibitionBoothProducts")
            End Get
        End Property


        Public Overridable Property [ProductCategoryCode]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerProduct.ProductCategoryCode
            Get
                Return Getter("ProductCategoryCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ProductCategoryCode", Value)
            End Set
        End Property


        Public Property [ProductCategoryCodeString]() As String Implements CALNENIX.API.CustomerInfo.ICustomerProduct.ProductCategoryCodeString
            Get
                ' Passes True as a second argument to Getter, which selects the string form of the
                ' stored code rather than the ICode object. Unlike ProductCategoryCode, this
                ' property is not Overridable.
                Return Getter("ProductCategoryCode", True)
            End Get
            Set(ByVal Value As String)
                ' Looks up the text in the List of the current ProductCategoryCode object and
                ' converts the match with ToCodeObject. It then assigns through
                ' ProductCategoryCode, so the value still reaches Setter and any override of that
                ' property.
                ProductCategoryCode = ProductCategoryCode.List(Value).ToCodeObject()
            End Set
        End Property


        Public Overridable Property [ProductCategorySubCode]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerProduct.ProductCategorySubCode
            Get
                Return Getter("ProductCategorySubCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ProductCategorySubCode", Value)
            End Set
        End Property


        Public Property [ProductCategorySubCodeString]() As String Implements CALNENIX.API.CustomerInfo.ICustomerProduct.ProductCategorySubCodeString
            Get
                Return Getter("ProductCategorySubCode", True)
            End Get
            Set(ByVal Value As String)
                ' Same path as the category string: the text is looked up in the current subcode's
                ' List and stored through ProductCategorySubCode.
                ProductCategorySubCode = ProductCategorySubCode.List(Value).ToCodeObject()
            End Set
        End Property


        Public Overridable Property [DefaultToAdvFlag]() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerProduct.DefaultToAdvFlag
            Get
                Return Getter("DefaultToAdvFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("DefaultToAdvFlag", Value)
            End Set
        End Property


        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Builds the bindable properties of the type registered for ICustomerProduct, ordered
            ' for display. Shared, so it can be called without an instance.
            Dim Attributes() As Attribute
            ' An upper bound of 13 gives 14 slots, one for each name assigned below. Adding a name
            ' to the order means raising this bound.
            Dim PropertyNames(13) As String
            Dim Descriptors As System.ComponentModel.PropertyDescriptorCollection

            ReDim Attributes(0)
            PropertyNames(0) = "CustomerProductId"
            PropertyNames(1) = "MasterCustomerId"
            PropertyNames(2) = "SubCustomerId"
            PropertyNames(3) = "ProductBrandName"
            PropertyNames(4) = "DirectoryDescription"
            PropertyNames(5) = "DefaultToShowsFlag"
            PropertyNames(6) = "AddedBy"
            PropertyNames(7) = "AddedOn"
            PropertyNames(8) = "ChangedBy"
            PropertyNames(9) = "ChangedOn"
            PropertyNames(10) = "ConcurrencyId"
            PropertyNames(11) = "ProductCategoryCode"
            PropertyNames(12) = "ProductCategorySubCode"
            PropertyNames(13) = "DefaultToAdvFlag"
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' The concrete type is resolved through App's interface mapping, so a substituted
            ' implementation's properties are the ones described. The one-element attribute array
            ' keeps only properties marked Bindable(True).
            Descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerProduct)), Attributes)
            ' Sort places the named properties first, in this order, and then sorts any other
            ' returned properties in the collection's default alphabetical order.
            Return Descriptors.Sort(PropertyNames)
        End Function

    End Class
End Namespace
