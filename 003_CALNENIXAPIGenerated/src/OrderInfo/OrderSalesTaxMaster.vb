' Defines the order sales tax master record and its typed collection on top of the CALNENIX
' business object framework. The collection's InitializeClass registers the list and item
' interfaces and resolves their concrete types through App. InitializeSchema then describes the
' ORD_SALES_TAX_MASTER table: each property's column, type, limits and access, plus a one-to-many
' link to order sales taxes keyed on five shared fields. The item class reads and writes each
' field through the base Getter and Setter, using strings that match the Name values set in the
' schema. Both classes expose a shared PropertyDescriptors for data binding, and the collection's
' version reaches the item's through reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations


Namespace OrderInfo

''' <summary>
''' Typed wrapper over BusinessObjectCollection: each member casts to or from IOrderSalesTaxMaster
''' and hands the list work to the base class.
''' </summary>
<Serializable()> <System.ComponentModel.Description("A collection of Order Sales Tax Master objects")> _
<System.ComponentModel.ListBindable(True)> <System.ComponentModel.Bindable(True)> _
Public Class OrderSalesTaxMasters
  Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMasters

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes the organization and unit identifiers unchanged to the base. The schema stores the same
  ''' pair in ORG_ID and ORG_UNIT_ID.
  ''' </summary>
  Public Sub New(OrgId As String, OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Passes the name and parent to the base. InitializeClass supplies the default name only when
  ''' Name is still empty, so a name given here is kept.
  ''' </summary>
  Public Sub New(Name As String, ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor, forwarded so the base restores its state from the serialization
  ''' info.
  ''' </summary>
  Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#Region " Schema "
  Protected Overrides Sub InitializeClass()
    ' Only an empty name falls back to the class name. A non-empty name from a constructor is left
    ' alone.
    If Name.Length = 0 Then Name = "OrderSalesTaxMasters"
    CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
    _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderSalesTaxMasters)
    ' The concrete list and item types come from App's interface mapping rather than being fixed
    ' to these classes. Each interface field must therefore be assigned before the lookup that
    ' reads it.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderSalesTaxMaster)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

#End Region

#Region " Code "
  Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderSalesTaxMaster
    Get
      ' An out-of-range index returns Nothing instead of throwing. With two items, indexes 0 and 1
      ' return objects, while 2 or -1 return Nothing.
      If (nIndex >= 0 And nIndex < Items.Count) Then Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderSalesTaxMaster) Else Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Resets the Filter, adds the single id condition, then runs the parameterless fill, so the load
  ''' uses the filter state this method leaves behind.
  ''' </summary>
  Public Overridable Overloads Sub Fill(OrderSalesTaxMasterId As Long)
    Filter.Reset
    ' The Long id is stored as its string form, so 42 becomes "42".
    Filter.add("OrderSalesTaxMasterId", CStr(OrderSalesTaxMasterId))
    fill
  End Sub

  Public Function Add(Item As CALNENIX.API.OrderInfo.IOrderSalesTaxMaster) As Integer
    MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
    ' Reports the last position as the new item's index. With three items, Count becomes 4 after
    ' the add and 3 is returned.
    Return Count - 1
  End Function

  ''' <summary>
  ''' Shadows the base AddNew so callers get the typed interface back.
  ''' </summary>
  Public Shadows Function AddNew() As CALNENIX.API.OrderInfo.IOrderSalesTaxMaster
    ' Casting Me to the BindingList selects the list's own AddNew rather than this shadowing
    ' method, so the call does not recurse. The result is then narrowed to the item interface.
    Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.OrderInfo.IOrderSalesTaxMaster)
  End Function

  ''' <summary>
  ''' Unlike AddNew, this goes through BaseCreateNew and sets the new-object flag explicitly before
  ''' returning the typed item.
  ''' </summary>
  Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderSalesTaxMaster
    Dim myItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
    myItem.IsNewObjectFlag = True
    Return DirectCast(myItem, CALNENIX.API.OrderInfo.IOrderSalesTaxMaster)
  End Function

  Public Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderSalesTaxMaster)
    ' The typed item is widened to IBusinessObject so the base removal accepts it.
    Call MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
  End Sub

#End Region

#Region "   Schema   "
  ''' <summary>
  ''' Builds one schema, adds every property description in turn, and registers the schema with the
  ''' base only after all properties are added.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim mySchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
    Dim myProperty As CALNENIX.API.Core.ListPropertyInfo
    Dim myValueProperty As CALNENIX.API.Core.StringValuePropertyInfo
    Dim myDateProperty As CALNENIX.API.Core.DateValuePropertyInfo
    Dim myCodeProperty As CALNENIX.API.Core.CodePropertyInfo
    Dim myIDProperty As CALNENIX.API.Core.CodePropertyInfo
    Dim myLongProperty As CALNENIX.API.Core.LongValuePropertyInfo

    ' Reads _ListInterface, which InitializeClass assigns, so the schema name depends on that
    ' setup having run.
    mySchema.Name = _ListInterface.FullName

    mySchema.ItemCaption = "Order Sales Tax Master"
    ' Binds the item to the ORD_SALES_TAX_MASTER table as a plain table object, and each property
    ' below maps to one of its columns.
    mySchema.TableName = "ORD_SALES_TAX_MASTER"
    mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    ' Order Sales Tax Master ID (Primary Key)
    myLongProperty = New CALNENIX.API.Core.LongValuePropertyInfo
    ' The primary key is auto-numbered, sits at key position 1, and cannot change on update.
    With myLongProperty
      .Name = "OrderSalesTaxMasterId"
      .ColumnName = "ORD_SALES_TAX_MASTER_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Order Sales Tax Master Id"
      .Description = "This value property displays the order sales tax master ID."
      .IsValueType = True
      .IsAutoNumbered = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 1
      ' These bounds allow up to twelve digits either way. A value of 1000000000000 exceeds the
      ' maximum by one, and ConcurrencyId reuses the same bounds.
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "NUMERIC_ID"
    End With
    mySchema.Add(myLongProperty)

    ' Organization ID
    myValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
    ' OrganizationId and OrganizationUnitId share TypeRef ORG, an eight-character limit and
    ' upper-casing. Unlike the key and code fields, neither is marked read-only on update.
    With myValueProperty
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Organization Id"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "ORG"
    End With
    mySchema.Add(myValueProperty)

    ' Organization Unit ID
    myValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
    With myValueProperty
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Organization Unit Id"
      .Description = "This value property displays the organization unit ID."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "ORG"
    End With
    mySchema.Add(myValueProperty)

    ' Added By
    myValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
    ' AddedBy is required, while ChangedBy further down is not. Both are upper-cased and capped at
    ' 20 characters.
    With myValueProperty
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added By"
      .Description = "This value property displays the name of the person who created the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "USER_ID"
    End With
    mySchema.Add(myValueProperty)

    ' Added On
    myDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
    ' Neither audit date is marked required.
    With myDateProperty
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added On"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "datetime"
    End With
    mySchema.Add(myDateProperty)

    ' Changed By
    myValueProperty = New CALNENIX.API.Core.StringValuePropertyInfo
    With myValueProperty
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Changed By"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "USER_ID"
    End With
    mySchema.Add(myValueProperty)

    ' Changed On
    myDateProperty = New CALNENIX.API.Core.DateValuePropertyInfo
    With myDateProperty
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Changed On"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "datetime"
    End With
    mySchema.Add(myDateProperty)

    'Concurrency Id
    myLongProperty = New CALNENIX.API.Core.LongValuePropertyInfo
    ' Required like the key. The item class exposes ConcurrencyId only through a getter.
    With myLongProperty
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Concurrency Id"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .IsRequired = True
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "CONCURRENCY_ID"
    End With
    mySchema.Add(myLongProperty)

    'Tax Category Code
    myCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
    ' The tax category is a code property resolved with two literal parameters, subsystem ORD and
    ' type TAX_CATEGORY, each added with the False flag. It is fixed once the record is updated.
    With myCodeProperty
      .Name = "TaxCategoryCode"
      .ColumnName = "TAX_CATEGORY_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Tax Category"
      .Description = "This code property displays the Tax Category code."
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .AccessModifier = AccessModifiers.ReadOnly
      .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      .Parameters.Add(New CodeParameter("Type", "TAX_CATEGORY", False))
    End With
    mySchema.Add(myCodeProperty)

    ' Company Number
    myIDProperty = New CALNENIX.API.Core.CodePropertyInfo
    ' The company lookup gets a single ORG_ID parameter, passed with the True flag, unlike the
    ' literal False parameters of the tax category.
    With myIDProperty
      .Name = "CompanyNumber"
      .ColumnName = "COMPANY_NUMBER"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(FGLCompanyLookup)
      .Caption = "Company"
      .Description = "This code property displays the Company Number."
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .AccessModifier = AccessModifiers.ReadOnly
      .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
    End With
    mySchema.Add(myIDProperty)

    ' Country Code
    myCodeProperty = New CALNENIX.API.Core.CodePropertyInfo
    ' The country code takes no lookup parameters. Like the other code fields it is required and
    ' read-only on update.
    With myCodeProperty
      .Name = "CountryCode"
      .ColumnName = "COUNTRY_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(CountryCode)
      .Caption = "Country"
      .Description = "This code property displays the Country Code."
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .AccessModifier = AccessModifiers.ReadOnly
    End With
    mySchema.Add(myCodeProperty)

    ' Order Sales Taxes
    myProperty = New CALNENIX.API.Core.ListPropertyInfo
    ' Declares the child collection of order sales taxes as a one-to-many relationship with zero
    ' for both occurrence limits.
    With myProperty
      .Name = "OrderSalesTaxes"
      .Type = GetType(CALNENIX.API.OrderInfo.IOrderSalesTaxes)
      .PropertyType = PropertyTypeEnum.CollectionProperty
      .Caption = "Order Sales Taxes"
      .Description = "This list property displays the order sales tax."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderSalesTaxes)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' Five pairs tie parent to child by the same property names. Each pair is flagged for
      ' parent-to-child propagation, so OrganizationId, OrganizationUnitId, TaxCategoryCode,
      ' CompanyNumber and CountryCode form the link.
      .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New Core.RelationshipPair("TaxCategoryCode", "TaxCategoryCode", True, ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New Core.RelationshipPair("CompanyNumber", "CompanyNumber", True, ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New Core.RelationshipPair("CountryCode", "CountryCode", True, ValuePropogationFlags.ParentToChild))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
      .AccessModifier = AccessModifiers.ReadOnly
    End With
    mySchema.Add(myProperty)

    ' The schema becomes visible to the base only at this point, after all property descriptions
    ' have been added.
    MyBase.Schemas.Add(mySchema)

  End Sub
  ''' <summary>
  ''' Resolves the item's concrete type through App, so the descriptors match whatever type the
  ''' mapping returns.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
    ' Description: Returns the property descriptors of the item class.
    Dim myMethod As System.Reflection.MethodInfo
    Dim myItemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderSalesTaxMaster))
    ' Looks for a public shared PropertyDescriptors on the item type. FlattenHierarchy also finds
    ' such a method declared on a base class.
    myMethod = myItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    If myMethod Is Nothing Then
      ' Without such a method, falls back to the standard TypeDescriptor properties of the item
      ' type.
      Return ComponentModel.TypeDescriptor.GetProperties(myItemType)
    End If
    ' Invoked with a Nothing target because the method is shared and takes no arguments.
    Return CType(myMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
  End Function
#End Region
End Class

#Region " OrderSalesTaxMaster "

''' <summary>
''' A single order sales tax master record. Each property delegates to the base Getter or Setter
''' under the schema's property name.
''' </summary>
<Serializable()> <System.ComponentModel.Description("Order Sales Tax Master")> _
Public Class OrderSalesTaxMaster
  Inherits CALNENIX.API.Core.BusinessObject

  Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster

#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(Container As IBusinessObjectCollection)
    ' Creates an item owned by the container with no data row behind it.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)

    ' Creates an item for the container, backed by the given data row.
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub


  Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      ' Links the item back to its collection type, pairing with the collection's own type
      ' registration.
      Return GetType(OrderSalesTaxMasters)
    End Get
  End Property

#End Region

#Region " Properties "
  ''' <summary>
  ''' Order sales tax masters ID
  ''' </summary>
  Public Overridable Property OrderSalesTaxMasterId() As Long Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.OrderSalesTaxMasterId
    Get
      ' Getter returns the stored value by schema name, and the result is converted to the
      ' declared Long.
      Return Getter("OrderSalesTaxMasterId")
    End Get
    Set(ByVal Value As Long)
      Setter("OrderSalesTaxMasterId", Value)
    End Set
  End Property

  ''' <summary>
  ''' Organization ID
  ''' </summary>
  Public Overridable Property OrganizationId() As String Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.OrganizationId
    Get
      Return Getter("OrganizationId")
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationId", Value)
    End Set
  End Property

  ''' <summary>
  ''' Organization Unit ID
  ''' </summary>
  Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.OrganizationUnitId
    Get
      Return Getter("OrganizationUnitId")
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationUnitId", Value)
    End Set
  End Property


  ''' <summary>
  ''' Tax Category Code
  ''' </summary>
  Public Overridable Property TaxCategoryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.TaxCategoryCode
    Get
      Return Getter("TaxCategoryCode")
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("TaxCategoryCode", Value)
    End Set
  End Property

  ''' <summary>
  ''' Tax Category Code String
  ''' </summary>
  Public Property TaxCategoryCodeString() As String
    Get
      ' Calling Getter with True for the same key gives the string form of the code instead of the
      ' code object.
      Return Getter("TaxCategoryCode", True)
    End Get
    Set(ByVal Value As String)
      ' Looks the string up in the current code's List and converts the match back to a code
      ' object. The current TaxCategoryCode must therefore be set before this setter is used.
      TaxCategoryCode = TaxCategoryCode.List(Value).ToCodeObject
    End Set
  End Property

  ''' <summary>
  ''' Added by 
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.AddedBy
    Get
      ' Audit fields have no setter here, matching their read-only access in the schema.
      Return Getter("AddedBy")
    End Get
  End Property

  ''' <summary>
  ''' Added on 
  ''' </summary>
  Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.AddedOn
    Get
      Return Getter("AddedOn")
    End Get
  End Property

  ''' <summary>
  ''' Changed by
  ''' </summary>
  Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.ChangedBy
    Get
      Return Getter("ChangedBy")
    End Get
  End Property

  ''' <summary>
  ''' Changed on
  ''' </summary>
  Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.ChangedOn
    Get
      Return Getter("ChangedOn")
    End Get
  End Property

  ''' <summary>
  ''' Concurrency Id
  ''' </summary>
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.ConcurrencyId
    Get
      ' Exposed read-only, so code using this class cannot assign the concurrency value directly.
      Return Getter("ConcurrencyId")
    End Get
  End Property

  ''' <summary>
  ''' Company Number
  ''' </summary>
  Public Overridable Property CompanyNumber() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.CompanyNumber
    Get
      Return Getter("CompanyNumber")
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("CompanyNumber", Value)
    End Set
  End Property
  ''' <summary>
  ''' Company Number String
  ''' </summary>
  Public Property CompanyNumberString() As String
    Get
      Return Getter("CompanyNumber", True)
    End Get
    Set(ByVal Value As String)
      ' Same lookup pattern as TaxCategoryCodeString: the existing CompanyNumber's List resolves
      ' the string to a code object.
      CompanyNumber = CompanyNumber.List(Value).ToCodeObject
    End Set
  End Property

  ''' <summary>
  ''' Country Code
  ''' </summary>
  Public Overridable Property CountryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.CountryCode
    Get
      Return Getter("CountryCode")
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("CountryCode", Value)
    End Set
  End Property
  ''' <summary>
  ''' Country Code String
  ''' </summary>
  Public Property CountryCodeString() As String
    Get
      Return Getter("CountryCode", True)
    End Get
    Set(ByVal Value As String)
      ' Same pattern again, resolving the string through the current CountryCode's List.
      CountryCode = CountryCode.List(Value).ToCodeObject
    End Set
  End Property

  ''' <summary>
  ''' Order Sales Taxes
  ''' </summary>
  Public Overridable ReadOnly Property OrderSalesTaxes As CALNENIX.API.OrderInfo.IOrderSalesTaxes Implements CALNENIX.API.OrderInfo.IOrderSalesTaxMaster.OrderSalesTaxes
    Get
      ' Returns the related child collection that the schema links through the five relationship
      ' pairs.
      Return Getter("OrderSalesTaxes")
    End Get
  End Property

#End Region
#Region  "  Shared Properties "
  ''' <summary>
  ''' Builds the descriptor set used by the collection's PropertyDescriptors when that method is
  ''' found on the item type.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' Description: Returns property descriptors for this class.
        Dim testBindableAttributes() As Attribute
        Dim retVal As ComponentModel.PropertyDescriptorCollection
        ' VB array bounds are inclusive, so (10) gives eleven slots, indexes 0 to 10, one for each
        ' name filled in below.
        Dim projectedPropertyNames(10) As String
        ReDim testBindableAttributes(0)
        projectedPropertyNames(0) = "OrderSalesTaxMasterId"
        projectedPropertyNames(1) = "OrganizationId"
        projectedPropertyNames(2) = "OrganizationUnitId"
        projectedPropertyNames(3) = "TaxCategoryCode"
        projectedPropertyNames(4) = "AddedBy"
        projectedPropertyNames(5) = "AddedOn"
        projectedPropertyNames(6) = "ChangedBy"
        projectedPropertyNames(7) = "ChangedOn"
        projectedPropertyNames(8) = "ConcurrencyId"
        projectedPropertyNames(9) = "CompanyNumber"
        projectedPropertyNames(10) = "CountryCode"
        testBindableAttributes(0) = New ComponentModel.BindableAttribute(True)
        ' Only properties carrying Bindable(True) are requested from the type cache for the mapped
        ' item type.
        retVal = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderSalesTaxMaster)), testBindableAttributes)
        ' Sort places the eleven named descriptors first in this order. Any other returned
        ' descriptor, such as OrderSalesTaxes or the String variants if present, follows in the
        ' collection's default order.
        Return retVal.Sort(projectedPropertyNames)
    End Function
#End Region
End Class

#End Region

End Namespace
