' A typed, bindable collection of credit card level 2 records built on BusinessObjectCollection
' and mapped to the CCP_LEVEL2_INFO table. InitializeClass sets the default name and namespace,
' and it pairs the list and item interfaces with concrete types found at runtime through
' App.GetAPITypeForInterface. InitializeSchema reads _ListInterface, so it depends on
' InitializeClass having run first. It then describes each column's caption, limits, padding and
' key position. The Fill overload turns a receipt number and a request answer ID into filter
' entries before loading, and the other members wrap base operations with casts to
' ICreditCardLevel2Info.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.API.CreditCardInfo

Namespace CreditCardInfo
    ''' <summary>
    ''' Serializable allows instances to be serialized, and ListBindable and Bindable mark the
    ''' collection for data binding. The Description text is what designers display for the type.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("A collection of CreditCardLevel2Info objects.")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class CreditCardLevel2InfoList
        Inherits BusinessObjectCollection
        Implements ICreditCardLevel2InfoList

#Region "Constructors"

        ''' <summary>
        ''' Instantiates a new instance of CreditCardLevel2InfoList
        ''' </summary>
        Public Sub New()
            ' Delegates entirely to the base collection, and no member of this class is set here.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Instantiates a new instance of CreditCardLevel2InfoList
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Both organization identifiers go to the base constructor unchanged, and nothing here
            ' checks them.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Instantiates a new instance of CreditCardLevel2InfoList giving it a name and a parent object.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' The name and parent object go to the base unchanged. A name given here is not
            ' replaced by the default in InitializeClass, because that default applies only when
            ' the name is empty.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Instantiates a new instance of CreditCardLevel2InfoList giving it a Deserialization Info Object and a Streaming Context Object
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Serialization uses a constructor with this signature when it rebuilds a type that
            ' has custom serialization. Both arguments are handed to the base unchanged.
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Initializes various class fields.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Assigns the default name only when none has been set, so any non-empty name given
            ' earlier is kept.
            If Me.Name.Length = 0 Then
                Name = "CreditCardLevel2InfoList"
            End If
            ' Tags the collection as belonging to the CreditCardInfo namespace value of
            ' NamespaceEnum.
            CALNENIXNamespace = CType(CALNENIX.Enumerations.NamespaceEnum.CreditCardInfo, CALNENIX.Enumerations.NamespaceEnum)
            ' Only the interfaces are fixed here. The concrete list and item types come from
            ' App.GetAPITypeForInterface, so the implementing classes are looked up at runtime
            ' rather than named in this file.
            _ListInterface = GetType(ICreditCardLevel2InfoList)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICreditCardLevel2Info)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Returns an element of type ICreditCardLevel2Info corresponding to the specified index in the collection.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As ICreditCardLevel2Info
            Get
                ' An index outside the list returns Nothing instead of throwing. With three items,
                ' indexes 0 to 2 return elements, while 3 or -1 returns Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count() Then
                    Return CType(Me.Items(nIndex), ICreditCardLevel2Info)
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows that match one receipt and one credit card request answer. ReceiptNumber
        ''' and CreditCardReqAnswerId are the property names declared in InitializeSchema, and both
        ''' carry KeyPosition 1 there.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ReceiptNumber As Long, ByVal CreditCardReqAnswerId As Long)
            ' Clears any earlier filter entries so criteria from a previous fill do not combine
            ' with the new ones.
            Filter.Reset()
            ' Filter values are stored as text. For example, receipt 12345 becomes "12345" through
            ' CStr.
            Filter.Add("ReceiptNumber", CStr(ReceiptNumber))
            Filter.Add("CreditCardReqAnswerId", CStr(CreditCardReqAnswerId))
            ' Calls the parameterless Fill, which loads the collection using the filter just
            ' built.
            Fill()
        End Sub

        ''' <summary>
        ''' Adds ICreditCardLevel2Info to the collection.
        ''' </summary>
        Public Function Add(ByVal Item As ICreditCardLevel2Info) As Integer Implements ICreditCardLevel2InfoList.Add
            ' Returns Count - 1 as the position of the added item. That value is the new item's
            ' index when the base appends at the end: with two items before the call, Count
            ' becomes 3 and the method returns 2.
            Call MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function

        ''' <summary>
        ''' Adds a new ICreditCardLevel2Info to the collection.
        ''' </summary>
        Public Shadows Function AddNew() As ICreditCardLevel2Info Implements ICreditCardLevel2InfoList.AddNew
            ' The Shadows declaration hides the inherited AddNew, so Me is cast to BindingList(Of
            ' IBusinessObject) to reach it. BindingList.AddNew creates an item and adds it to the
            ' list, and the result is then cast to the item interface.
            Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), ICreditCardLevel2Info)
        End Function

        ''' <summary>
        ''' Creates a new ICreditCardLevel2Info.
        ''' </summary>
        Public Shadows Function CreateNew() As ICreditCardLevel2Info Implements ICreditCardLevel2InfoList.CreateNew
            ' The base builds the object. Nothing in this method adds it to the collection, which
            ' is how it differs from AddNew.
            Dim newItem As IBusinessObject = MyBase.BaseCreateNew()

            ' Marks the object as new so that it is treated as a record not yet stored.
            newItem.IsNewObjectFlag = True

            Return CType(newItem, ICreditCardLevel2Info)
        End Function

        ''' <summary>
        ''' Removes ICreditCardLevel2Info from the collection.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As ICreditCardLevel2Info)
            ' Casts to IBusinessObject and hands removal to the base collection.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Initializes an ISchema object with information about this BusinessObject.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' A fresh schema is built on every call and registered only at the end. Its name comes
            ' from _ListInterface, which must already be set by InitializeClass.
            Dim objSchema As ISchema = New Schema

            objSchema.Name = _ListInterface.FullName
            objSchema.ItemCaption = "CreditCard Level2 Info"
            objSchema.TableName = "CCP_LEVEL2_INFO"
            objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim longProperty As LongValuePropertyInfo
            Dim stringProperty As StringValuePropertyInfo
            Dim dateProperty As DateValuePropertyInfo
            Dim decimalProperty As DecimalValuePropertyInfo

            ' The four property variables are reused, but each property gets a new instance before
            ' it is added. Reassigning a variable therefore does not change entries already added
            ' to the schema.
            stringProperty = New StringValuePropertyInfo
            With stringProperty
                .Name = "CustomerReferenceId"
                .ColumnName = "CUSTOMER_REFERENCE_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Reference ID"
                .Description = "This value property displays the customer reference ID."
                .IsValueType = True
                ' Reference IDs are limited to 17 characters.
                .MaxLength = 17
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "varchar"
            End With
            objSchema.Add(stringProperty)

            decimalProperty = New DecimalValuePropertyInfo
            With decimalProperty
                .Name = "TaxAmount"
                .ColumnName = "TAX_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Tax Amount"
                .Description = "This value property displays the tax amount."
                .IsValueType = True
                ' Tax amount is the only required amount in this schema. Freight, discount and
                ' duty amounts are optional.
                .IsRequired = True
                ' The range allows 13 integer digits and 2 decimal places, either sign. The same
                ' limits are repeated for each AMOUNT column below.
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "AMOUNT"
            End With
            objSchema.Add(decimalProperty)

            longProperty = New LongValuePropertyInfo
            With longProperty
                .Name = "ReceiptNumber"
                .ColumnName = "RECEIPT_NO"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Receipt Number"
                .Description = "This value property displays the receipt number."
                .IsValueType = True
                ' Receipt number is one of the key fields Fill filters on, and it can be used in
                ' advanced search.
                .KeyPosition = 1
                ' Allows up to 12 digits, either sign.
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(longProperty)

            decimalProperty = New DecimalValuePropertyInfo
            With decimalProperty
                .Name = "FreightAmount"
                .ColumnName = "FREIGHT_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Freight Amount"
                .Description = "This value property displays the freight amount."
                .IsValueType = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "AMOUNT"
            End With
            objSchema.Add(decimalProperty)

            decimalProperty = New DecimalValuePropertyInfo
            With decimalProperty
                .Name = "DiscountAmount"
                .ColumnName = "DISCOUNT_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Discount Amount"
                .Description = "This value property displays the discount amount."
                .IsValueType = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "AMOUNT"
            End With
            objSchema.Add(decimalProperty)

            decimalProperty = New DecimalValuePropertyInfo
            With decimalProperty
                .Name = "DutyAmount"
                .ColumnName = "DUTY_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Duty Amount"
                .Description = "This value property displays the duty amount."
                .IsValueType = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "AMOUNT"
            End With
            objSchema.Add(decimalProperty)

            stringProperty = New StringValuePropertyInfo
            With stringProperty
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                ' Order numbers are limited to 10 characters.
                .MaxLength = 10
                ' Order numbers are set to pad on the left with the character "0", with the prefix
                ' "1".
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "ORDER_NO"
            End With
            objSchema.Add(stringProperty)

            dateProperty = New DateValuePropertyInfo
            With dateProperty
                .Name = "OrderDate"
                .ColumnName = "ORDER_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Order Date"
                .Description = "This value property displays the order date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "datetime"
            End With
            objSchema.Add(dateProperty)

            stringProperty = New StringValuePropertyInfo
            With stringProperty
                .Name = "ShipPostalCode"
                .ColumnName = "SHIP_POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Postal Code"
                .Description = "This value property displays the postal code."
                .IsValueType = True
                ' Postal codes are limited to 15 characters.
                .MaxLength = 15
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "POSTAL_CODE"
            End With
            objSchema.Add(stringProperty)

            stringProperty = New StringValuePropertyInfo
            With stringProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is required, limited to 20 characters, and uses the uppercase
                ' capitalization rule. ChangedBy below has the same length and casing but is not
                ' required.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(stringProperty)

            dateProperty = New DateValuePropertyInfo
            With dateProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                ' AddedOn, ChangedOn and OrderDate are declared as plain dates with no range
                ' limits.
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "datetime"
            End With
            objSchema.Add(dateProperty)

            stringProperty = New StringValuePropertyInfo
            With stringProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(stringProperty)

            dateProperty = New DateValuePropertyInfo
            With dateProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "datetime"
            End With
            objSchema.Add(dateProperty)

            longProperty = New LongValuePropertyInfo
            With longProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' Concurrency IDs are limited to non-negative values of up to 12 digits.
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "CONCURRENCY_ID"
            End With
            objSchema.Add(longProperty)

            longProperty = New LongValuePropertyInfo
            With longProperty
                .Name = "CreditCardReqAnswerId"
                .ColumnName = "CCP_REQ_ANS_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Credit Card Req Answer ID"
                .Description = "This value property displays the credit card request Answer ID."
                .IsValueType = True
                ' CreditCardReqAnswerId is required and is flagged read-only on update. It shares
                ' KeyPosition 1 with ReceiptNumber.
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' Unlike ReceiptNumber, this ID cannot be negative, though it also allows up to 12
                ' digits.
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            objSchema.Add(longProperty)

            stringProperty = New StringValuePropertyInfo
            With stringProperty
                .Name = "CardAcceptorTaxId"
                .ColumnName = "CARD_ACCEPTOR_TAX_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Default
                .Caption = "Card Acceptor Tax ID"
                .Description = "This value property displays the Card Acceptor's Tax ID."
                .IsValueType = True
                ' Card acceptor tax IDs are limited to 30 characters.
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "varchar"
            End With
            objSchema.Add(stringProperty)

            ' Registers the finished schema only after all properties have been added.
            Me.Schemas.Add(objSchema)
        End Sub

        ''' <summary>
        ''' Returns the property descriptors of the CreditCardLevel2Info type, taken from its own
        ''' PropertyDescriptors method when it has one.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim objType As Type
            Dim objMethodInfo As System.Reflection.MethodInfo

            ' Resolves the concrete item type at runtime, the same way InitializeClass does, so
            ' that its descriptors describe the implementation actually in use.
            objType = App.GetAPITypeForInterface(GetType(CALNENIX.API.CreditCardInfo.ICreditCardLevel2Info))
            ' FlattenHierarchy together with Public and Static finds a public shared
            ' PropertyDescriptors method, whether it is declared on the item type or on one of its
            ' base types.
            objMethodInfo = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)

            ' When the item type has no such method, the descriptors come from
            ' TypeDescriptor.GetProperties instead.
            If objMethodInfo Is Nothing Then
                Return (System.ComponentModel.TypeDescriptor.GetProperties(objType))
            Else
                ' The method is shared, so it is invoked with no target instance and no arguments.
                ' Its result is cast to a PropertyDescriptorCollection.
                Return CType(objMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class
End Namespace
