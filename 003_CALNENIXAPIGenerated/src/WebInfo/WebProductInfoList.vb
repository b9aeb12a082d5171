' Gives data-bound code a serializable collection of web product info items whose behaviour is
' driven by a schema built in code. InitializeClass records the list and item interfaces and
' resolves their concrete types through App.GetAPITypeForInterface. InitializeSchema then reads
' _ListInterface to name a Schema, adds one property description per item field (column, limits,
' defaults, relationships) and registers the result in Schemas. The typed members (Item, Add,
' AddNew, CreateNew, Remove and Fill) narrow the base collection calls to IWebProductInfo. The
' shared PropertyDescriptors reaches the item type by reflection so UI binding can list its
' properties.
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations

Namespace WebInfo

''' <summary>
''' A collection of Web Product Info objects
''' </summary>
<Serializable()> _
<System.ComponentModel.Bindable(true)> _
<System.ComponentModel.ListBindableAttribute(true)> _
<System.ComponentModel.Description("A collection of Web Product Info objects")> _
Public Class WebProductInfoList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.WebInfo.IWebProductInfoList


#Region " Constructors "
    ''' <summary>
    ''' This class declares no fields of its own, so every constructor only forwards to the matching
    ''' base constructor. The setup specific to this list lives in the InitializeClass and
    ''' InitializeSchema overrides below, not in any constructor, so new per-instance setup belongs
    ''' there or must be repeated in all four constructors.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' The organization and unit ids are forwarded exactly as given. This constructor does not trim
    ''' them, upper-case them or check their length, even though the schema below declares
    ''' OrganizationId and OrganizationUnitId with an 8-character, upper-case rule.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.new (OrgId,OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the list is owned by another business object. Both the name and the parent
    ''' reference go to the base unchanged. InitializeClass later replaces Me.Name only when it is
    ''' empty, so a non-empty name that reaches Me.Name is kept.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' (SerializationInfo, StreamingContext) is the signature .NET serialization looks for when it
    ''' rebuilds an object that implements ISerializable. The parameter types must stay exactly as
    ''' they are. All reading of the serialized values is left to the base constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Boilerplate "
    ''' <summary>
    ''' Sets the identity and type metadata that the rest of the class reads. InitializeSchema names
    ''' its Schema from _ListInterface.FullName, so this method must run before InitializeSchema;
    ''' otherwise that read meets a field that is still Nothing. The item interface set here is also
    ''' the one every typed member of this class casts to.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The default name is applied only when Name has length 0, so a name that was already set
        ' survives. Me.Name must not be Nothing at this point, because reading .Length on a
        ' Nothing string raises NullReferenceException rather than returning 0.
        If Me.Name.Length = 0 Then Me.Name = "WebProductInfoList"
        ' Places this list in the CALMEDORWeb namespace of the enumeration.
        CALNENIXNamespace = NamespaceEnum.WebInfo
        ' _ListInterface must be assigned before the next statement, because the concrete list
        ' type is looked up from it. Swapping the two lines would pass the previous value,
        ' possibly Nothing, to GetAPITypeForInterface.
        _ListInterface = GetType(CALNENIX.API.WebInfo.IWebProductInfoList)
        ' The list type is resolved at run time from the interface rather than named directly, so
        ' _ListType is whatever App maps IWebProductInfoList to.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        ' The same two-step order applies to the item: the interface is stored first, then its
        ' resolved type is stored in _ItemType. IWebProductInfo is also the interface that
        ' PropertyDescriptors resolves independently, because that shared method cannot read these
        ' instance fields.
        _ItemInterface = GetType(CALNENIX.API.WebInfo.IWebProductInfo)
        ' _ItemType depends on _ItemInterface, which was set on the previous line. Reordering
        ' these two lines breaks the lookup in the same way as for the list pair above.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Shadows hides the base indexer, so callers holding a WebProductInfoList get IWebProductInfo
    ''' without casting. An out-of-range index returns Nothing instead of raising an error. With 3
    ''' items, indexes 0, 1 and 2 return items, while 3 or -1 return Nothing, so callers must test
    ''' for Nothing rather than catch an exception.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IWebProductInfo Implements IWebProductInfoList.Item
        Get
            ' And, not AndAlso, evaluates both comparisons every time. Both are plain integer
            ' tests with no side effects, so the outcome is the same as a short-circuit check. The
            ' valid range is 0 up to Items.Count - 1, and an empty list sends every index to the
            ' Nothing branch.
            If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                ' The stored element is cast with CType. If an element that does not implement
                ' IWebProductInfo were in the collection, this getter would raise
                ' InvalidCastException rather than return Nothing.
                Return CType(MyBase.Item(nIndex), IWebProductInfo)
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Loads the list for one ProductInfoId by rebuilding the shared Filter and then calling the
    ''' parameterless Fill. Filter is state held by the collection, so any earlier filter entries
    ''' are discarded. Nothing in this method removes the ProductInfoId entry afterwards, so it is
    ''' still in Filter when the call returns.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ProductInfoId As Integer)
        ' Reset comes first so that entries left from an earlier Fill are not kept alongside the
        ' id added below. Without it, the new criterion would be combined with whatever Filter
        ' already held.
        Filter.Reset()
        ' The key "ProductInfoId" matches the Name given to the key entry in InitializeSchema. The
        ' integer is passed as text: 42 becomes "42" and -5 becomes "-5". No check against the
        ' schema's 0 to 999999999 range is made here.
        Filter.Add("ProductInfoId", CStr(ProductInfoId))
        ' Calls the parameterless overload, so the load runs with Filter exactly as the two
        ' preceding statements left it.
        Fill()
    End Sub
#End Region

#Region " Collection Implementation "
    ''' <summary>
    ''' Returns an index computed after the add as Count - 1. For example, if the list held 2 items
    ''' and holds 3 afterwards, the result is 2. That value is the new item's position only when the
    ''' base add appends at the end and actually raises Count by one.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IWebProductInfo) As Integer
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Typed wrapper over the base AddNew. The result is cast to IWebProductInfo, so this relies on
    ''' the base producing an object that implements that interface. Unlike CreateNew, this method
    ''' does not set IsNewObjectFlag itself.
    ''' </summary>
    Public Overloads Function AddNew() As IWebProductInfo
        Return CType(MyBase.AddNew(), IWebProductInfo)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag before returning it, so the
    ''' caller receives an object already flagged as new. This method does not call Add; storing the
    ''' object in this list is a separate step.
    ''' </summary>
    Public Overloads Function CreateNew() As IWebProductInfo
        Dim obj As IBusinessObject
        obj = MyBase.BaseCreateNew()
        ' The flag is set through the IBusinessObject interface, which is why obj is declared with
        ' that type. The cast on this line converts obj to the type it already has.
        CType(obj, IBusinessObject).IsNewObjectFlag = True
        ' The final cast raises InvalidCastException if BaseCreateNew returns an object that does
        ' not implement IWebProductInfo.
        Return CType(obj, IWebProductInfo)
    End Function

    ''' <summary>
    ''' Typed pass-through to the base Remove. Taking IWebProductInfo means the compiler rejects
    ''' unrelated object types at the call site.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IWebProductInfo)
        MyBase.Remove(Item)
    End Sub
#End Region

#Region " Schema Implementation "
    ''' <summary>
    ''' Builds the Schema that describes one WEB_PRODUCT_INFO row. Each block creates a typed
    ''' PropertyInfo, sets its name, column, .NET type, caption, limits and TypeRef, and adds it to
    ''' s; the finished schema is registered through Schemas.Add at the very end. The schema name is
    ''' read from _ListInterface.FullName, so InitializeClass must already have run, or FullName is
    ''' called on Nothing and raises NullReferenceException.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        ' Generate initialization code
        Dim s As ISchema = New Schema

        ' Class Initialization
        s.Name = Me._ListInterface.FullName
        ' ItemCaption is the singular label for one entry. TableName and DatabaseObjectType name
        ' the table that every ColumnName set below refers to.
        s.ItemCaption = "Web Product Info"
        s.TableName = "WEB_PRODUCT_INFO"
        s.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        ' Property Initialization

        Dim productInfoIdInfo As New IntegerValuePropertyInfo
        ' ProductInfoId is the only entry in this schema that sets KeyPosition, so it alone is
        ' marked as key. It is also the property name used by Fill(ProductInfoId).
        With productInfoIdInfo
            ' From PropertyInfo Class
            .Name = "ProductInfoId"
            .ColumnName = "PRODUCT_INFO_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Product Info Id"
            .Description = "Product Info Id"
            .IsValueType = True
            .KeyPosition = 1
            .MinValue = 0
            ' MinValue 0 and MaxValue 999999999 bound the id to at most nine decimal digits,
            ' comfortably inside the Integer range, whose upper end is 2147483647.
            .MaxValue = 999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "int"
        End With
        s.Add(productInfoIdInfo)
        ' ProductId is declared as Long, which its upper bound requires. ProductId is also the
        ' parent-side property in the MeetingProducts, MeetingSessionProductTracks and
        ' RelatedCustomers relationships declared near the end, so changing its name or type
        ' affects all three.
        Dim productIdInfo As New LongValuePropertyInfo
        With productIdInfo
            ' From PropertyInfo Class
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Product Id"
            .Description = "Product Id"
            .IsValueType = True
            .MinValue = 0
            ' The twelve-digit literal 999999999999 exceeds the Integer maximum of 2147483647, so
            ' Visual Basic types it as Long. An Integer-typed property could not hold values up to
            ' this bound.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
        End With
        s.Add(productIdInfo)
        ' OrganizationId and OrganizationUnitId are declared with the same rules: the ORG TypeRef,
        ' an 8-character MaxLength and upper-case capitalization. A change to one usually means
        ' checking the other.
        Dim organizationIdInfo As New StringValuePropertyInfo
        With organizationIdInfo
            ' From PropertyInfo Class
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            ' MaxLength 8 and UpperCase are declared here as properties of the schema entry. No
            ' code in this class applies them itself; they take effect wherever the schema's rules
            ' are enforced.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        s.Add(organizationIdInfo)
        Dim organizationUnitIdInfo As New StringValuePropertyInfo
        With organizationUnitIdInfo
            ' From PropertyInfo Class
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        s.Add(organizationUnitIdInfo)
        ' ProductCode and ParentProduct share the PRODUCT_CODE TypeRef and a 24-character
        ' MaxLength. ProductCode is the parent-side key of the SubProducts relationship below.
        ' Unlike most short code fields here, neither sets a Capitalization rule, so values keep
        ' the case they are given.
        Dim productCodeInfo As New StringValuePropertyInfo
        With productCodeInfo
            .Name = "ProductCode"
            .ColumnName = "PRODUCT_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Product"
            .Description = "Product"
            .IsValueType = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "PRODUCT_CODE"
        End With
        s.Add(productCodeInfo)
        ' ParentProduct is this item's own PARENT_PRODUCT column. The SubProducts relationship
        ' below pairs this item's ProductCode with a property named ParentProduct on the target
        ' list's items, which is a different entry from this one.
        Dim parentProductInfo As New StringValuePropertyInfo
        With parentProductInfo
            ' From PropertyInfo Class
            .Name = "ParentProduct"
            .ColumnName = "PARENT_PRODUCT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Parent Product"
            .Description = "Parent Product"
            .IsValueType = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "PRODUCT_CODE"
        End With
        s.Add(parentProductInfo)
        ' The subsystem code is limited to 4 characters and declared upper case, with the
        ' SUBSYSTEM_CODE TypeRef.
        Dim subsystemInfo As New StringValuePropertyInfo
        With subsystemInfo
            ' From PropertyInfo Class
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Subsystem"
            .Description = "Subsystem"
            .IsValueType = True
            .MaxLength = 4
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SUBSYSTEM_CODE"
        End With
        s.Add(subsystemInfo)
        ' ShortName allows 500 characters and uses the PRODUCT_MEDIUM_DESCRIPTION TypeRef.
        ' LongName below allows 1000 and uses PRODUCT_LONG_DESCRIPTION, so the two names differ in
        ' both limit and TypeRef.
        Dim shortNameInfo As New StringValuePropertyInfo
        With shortNameInfo
            ' From PropertyInfo Class
            .Name = "ShortName"
            .ColumnName = "SHORT_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Short Name"
            .Description = "Short Name"
            .IsValueType = True
            .MaxLength = 500
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
        End With
        s.Add(shortNameInfo)
        Dim longNameInfo As New StringValuePropertyInfo
        With longNameInfo
            .Name = "LongName"
            .ColumnName = "LONG_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Long Name"
            .Description = "Long Name"
            .IsValueType = True
            .MaxLength = 1000
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "PRODUCT_LONG_DESCRIPTION"
        End With
        s.Add(longNameInfo)
        ' CurrencyLockCode is a short code: 6 characters, upper case, with the CODE_CODE TypeRef.
        Dim currencyLockCodeInfo As New StringValuePropertyInfo
        With currencyLockCodeInfo
            ' From PropertyInfo Class
            .Name = "CurrencyLockCode"
            .ColumnName = "CURRENCY_LOCK_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Currency Lock"
            .Description = "Currency Lock"
            .IsValueType = True
            .MaxLength = 6
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CODE_CODE"
        End With
        s.Add(currencyLockCodeInfo)
        ' Boolean flags in this schema fall into three groups. Some default to True: master
        ' product, available to orders, add to cart, ecommerce and allow registration of others.
        ' Some default to False: out-of-stock display, print and digital editions, free shipping
        ' and has sessions. The rest, such as members only and special promo, set no DefaultValue.
        Dim masterProductFlagInfo As New BooleanValuePropertyInfo
        With masterProductFlagInfo
            ' From PropertyInfo Class
            .Name = "MasterProductFlag"
            .ColumnName = "MASTER_PRODUCT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Master Product"
            .Description = "Master Product"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(masterProductFlagInfo)
        Dim availableToOrdersFlagInfo As New BooleanValuePropertyInfo
        With availableToOrdersFlagInfo
            ' From PropertyInfo Class
            .Name = "AvailableToOrdersFlag"
            .ColumnName = "AVAILABLE_TO_ORDERS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Available To Orders"
            .Description = "Available To Orders"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(availableToOrdersFlagInfo)
        ' Date entries carry no MinValue or MaxValue. This schema therefore states no range for
        ' AvailableDate and no rule that it comes before ExpirationDate. The same holds for every
        ' begin/end date pair below.
        Dim availableDateInfo As New DateValuePropertyInfo
        With availableDateInfo
            ' From PropertyInfo Class
            .Name = "AvailableDate"
            .ColumnName = "AVAILABLE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Available Date"
            .Description = "Available Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(availableDateInfo)
        Dim expirationDateInfo As New DateValuePropertyInfo
        With expirationDateInfo
            ' From PropertyInfo Class
            .Name = "ExpirationDate"
            .ColumnName = "EXPIRATION_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Expiration Date"
            .Description = "Expiration Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(expirationDateInfo)
        ' MembersOnlyFlag sets no DefaultValue, unlike the neighbouring flags that default to
        ' True.
        Dim membersOnlyFlagInfo As New BooleanValuePropertyInfo
        With membersOnlyFlagInfo
            ' From PropertyInfo Class
            .Name = "MembersOnlyFlag"
            .ColumnName = "MEMBERS_ONLY_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Members Only"
            .Description = "Members Only"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(membersOnlyFlagInfo)
        Dim addToCartFlagInfo As New BooleanValuePropertyInfo
        With addToCartFlagInfo
            ' From PropertyInfo Class
            .Name = "AddToCartFlag"
            .ColumnName = "ADD_TO_CART_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Add To Cart"
            .Description = "Add To Cart"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(addToCartFlagInfo)
        Dim ecommerceFlagInfo As New BooleanValuePropertyInfo
        With ecommerceFlagInfo
            ' From PropertyInfo Class
            .Name = "EcommerceFlag"
            .ColumnName = "ECOMMERCE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Ecommerce"
            .Description = "Ecommerce"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(ecommerceFlagInfo)
        ' EcommerceBeginDate and EcommerceEndDate sit next to EcommerceFlag but are independent
        ' entries. No relation between the flag and these dates is declared here.
        Dim ecommerceBeginDateInfo As New DateValuePropertyInfo
        With ecommerceBeginDateInfo
            ' From PropertyInfo Class
            .Name = "EcommerceBeginDate"
            .ColumnName = "ECOMMERCE_BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Ecommerce Begin Date"
            .Description = "Ecommerce Begin Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(ecommerceBeginDateInfo)
        Dim ecommerceEndDateInfo As New DateValuePropertyInfo
        With ecommerceEndDateInfo
            ' From PropertyInfo Class
            .Name = "EcommerceEndDate"
            .ColumnName = "ECOMMERCE_END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Ecommerce End Date"
            .Description = "Ecommerce End Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(ecommerceEndDateInfo)
        ' The small and large image file names carry a 40-character limit and the FILE_NAME
        ' TypeRef. The alternate image names further down use the same TypeRef but set no
        ' MaxLength.
        Dim smallImageFileNameInfo As New StringValuePropertyInfo
        With smallImageFileNameInfo
            .Name = "SmallImageFileName"
            .ColumnName = "SMALL_IMAGE_FILE_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Small Image File Name"
            .Description = "Small Image File Name"
            .IsValueType = True
            .MaxLength = 40
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "FILE_NAME"
        End With
        s.Add(smallImageFileNameInfo)
        Dim largeImageFileNameInfo As New StringValuePropertyInfo
        With largeImageFileNameInfo
            .Name = "LargeImageFileName"
            .ColumnName = "LARGE_IMAGE_FILE_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Large Image File Name"
            .Description = "Large Image File Name"
            .IsValueType = True
            .MaxLength = 40
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "FILE_NAME"
        End With
        s.Add(largeImageFileNameInfo)
        ' The special promo and special feature groups each have a flag, a sort value and begin
        ' and end dates. The groups are declared in interleaved order, so their entries are not
        ' adjacent.
        Dim specialPromoFlagInfo As New BooleanValuePropertyInfo
        With specialPromoFlagInfo
            ' From PropertyInfo Class
            .Name = "SpecialPromoFlag"
            .ColumnName = "SPECIAL_PROMO_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Special Promo"
            .Description = "Special Promo"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(specialPromoFlagInfo)
        Dim specialFeatureFlagInfo As New BooleanValuePropertyInfo
        With specialFeatureFlagInfo
            ' From PropertyInfo Class
            .Name = "SpecialFeatureFlag"
            .ColumnName = "SPECIAL_FEATURE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Special Feature"
            .Description = "Special Feature"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(specialFeatureFlagInfo)
        ' Sort values are bounded 0 to 999, so at most 1000 distinct positions can be expressed.
        ' SpecialPromoSort uses the same range and the SORT_ORDER TypeRef.
        Dim specialFeatureSortInfo As New IntegerValuePropertyInfo
        With specialFeatureSortInfo
            ' From PropertyInfo Class
            .Name = "SpecialFeatureSort"
            .ColumnName = "SPECIAL_FEATURE_SORT"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Special Feature Sort"
            .Description = "Special Feature Sort"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SORT_ORDER"
        End With
        s.Add(specialFeatureSortInfo)
        Dim graphicOnlyFlagInfo As New BooleanValuePropertyInfo
        With graphicOnlyFlagInfo
            ' From PropertyInfo Class
            .Name = "GraphicOnlyFlag"
            .ColumnName = "GRAPHIC_ONLY_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Graphic Only"
            .Description = "Graphic Only"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(graphicOnlyFlagInfo)
        Dim specialPromoSortInfo As New IntegerValuePropertyInfo
        With specialPromoSortInfo
            ' From PropertyInfo Class
            .Name = "SpecialPromoSort"
            .ColumnName = "SPECIAL_PROMO_SORT"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Special Promo Sort"
            .Description = "Special Promo Sort"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SORT_ORDER"
        End With
        s.Add(specialPromoSortInfo)
        Dim specialPromoBeginDateInfo As New DateValuePropertyInfo
        With specialPromoBeginDateInfo
            ' From PropertyInfo Class
            .Name = "SpecialPromoBeginDate"
            .ColumnName = "SPECIAL_PROMO_BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Special Promo Begin Date"
            .Description = "Special Promo Begin Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(specialPromoBeginDateInfo)
        Dim specialPromoEndDateInfo As New DateValuePropertyInfo
        With specialPromoEndDateInfo
            ' From PropertyInfo Class
            .Name = "SpecialPromoEndDate"
            .ColumnName = "SPECIAL_PROMO_END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Special Promo End Date"
            .Description = "Special Promo End Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(specialPromoEndDateInfo)
        Dim specialFeatureBeginDateInfo As New DateValuePropertyInfo
        With specialFeatureBeginDateInfo
            ' From PropertyInfo Class
            .Name = "SpecialFeatureBeginDate"
            .ColumnName = "SPECIAL_FEATURE_BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Special Feature Begin Date"
            .Description = "Special Feature Begin Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(specialFeatureBeginDateInfo)
        Dim specialFeatureEndDateInfo As New DateValuePropertyInfo
        With specialFeatureEndDateInfo
            ' From PropertyInfo Class
            .Name = "SpecialFeatureEndDate"
            .ColumnName = "SPECIAL_FEATURE_END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Special Feature End Date"
            .Description = "Special Feature End Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(specialFeatureEndDateInfo)
        ' RequireLoginForPurchaseFlag and AllowBillmeFlag set no DefaultValue.
        Dim requireLoginForPurchaseFlagInfo As New BooleanValuePropertyInfo
        With requireLoginForPurchaseFlagInfo
            ' From PropertyInfo Class
            .Name = "RequireLoginForPurchaseFlag"
            .ColumnName = "REQUIRE_LOGIN_FOR_PURCHASE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Require Login For Purchase"
            .Description = "Require Login For Purchase"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(requireLoginForPurchaseFlagInfo)
        Dim allowBillmeFlagInfo As New BooleanValuePropertyInfo
        With allowBillmeFlagInfo
            ' From PropertyInfo Class
            .Name = "AllowBillmeFlag"
            .ColumnName = "ALLOW_BILLME_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Allow Billme"
            .Description = "Allow Billme"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(allowBillmeFlagInfo)
        ' ProductStatusDate is a plain date entry. The related ProductStatusCode is declared much
        ' later as a code lookup entry.
        Dim productStatusDateInfo As New DateValuePropertyInfo
        With productStatusDateInfo
            ' From PropertyInfo Class
            .Name = "ProductStatusDate"
            .ColumnName = "PRODUCT_STATUS_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Product Status Date"
            .Description = "Product Status Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(productStatusDateInfo)
        ' The web descriptions are varchar entries with no MaxLength, so this schema states no
        ' length limit for them.
        Dim webLongDescriptionInfo As New StringValuePropertyInfo
        With webLongDescriptionInfo
            .Name = "WebLongDescription"
            .ColumnName = "WEB_LONG_DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Web Long Description"
            .Description = "Web Long Description"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(webLongDescriptionInfo)
        Dim webShortDescriptionInfo As New StringValuePropertyInfo
        With webShortDescriptionInfo
            ' From PropertyInfo Class
            .Name = "WebShortDescription"
            .ColumnName = "WEB_SHORT_DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Web Short Description"
            .Description = "Web Short Description"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(webShortDescriptionInfo)
        ' LanguageLong and LanguageShort are 6-character, upper-case codes with the LANGUAGE_CODE
        ' TypeRef.
        Dim languageLongInfo As New StringValuePropertyInfo
        With languageLongInfo
            ' From PropertyInfo Class
            .Name = "LanguageLong"
            .ColumnName = "LANGUAGE_LONG"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Language Long"
            .Description = "Language Long"
            .IsValueType = True
            .MaxLength = 6
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "LANGUAGE_CODE"
        End With
        s.Add(languageLongInfo)
        Dim languageShortInfo As New StringValuePropertyInfo
        With languageShortInfo
            ' From PropertyInfo Class
            .Name = "LanguageShort"
            .ColumnName = "LANGUAGE_SHORT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Language Short"
            .Description = "Language Short"
            .IsValueType = True
            .MaxLength = 6
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "LANGUAGE_CODE"
        End With
        s.Add(languageShortInfo)
        Dim renewableFlagInfo As New BooleanValuePropertyInfo
        With renewableFlagInfo
            ' From PropertyInfo Class
            .Name = "RenewableFlag"
            .ColumnName = "RENEWABLE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Renewable"
            .Description = "Renewable"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(renewableFlagInfo)
        ' PackageDiscountPercent is a Decimal bounded 0 to 999.9999, which allows three integer
        ' digits and four fractional digits. Under these bounds 12.5 and 999.9999 fit, while 1000
        ' is above the maximum.
        Dim packageDiscountPercentInfo As New DecimalValuePropertyInfo
        With packageDiscountPercentInfo
            ' From PropertyInfo Class
            .Name = "PackageDiscountPercent"
            .ColumnName = "PACKAGE_DISCOUNT_PCT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Package Discount Percent"
            .Description = "Package Discount Percent"
            .IsValueType = True
            .MinValue = 0
            ' The D suffix makes the literal a Decimal, so all four fractional digits are kept
            ' exactly rather than passing through a Double.
            .MaxValue = 999.9999D
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "PERCENTAGE_MEDIUM"
        End With
        s.Add(packageDiscountPercentInfo)
        ' Several meeting properties map to column names without the Meeting prefix, for example
        ' MeetingCapacity to CAPACITY and MeetingStartDate to START_DATE. Searching for a column
        ' by the property's name will not find it. Name and ColumnName must each be kept exactly
        ' as written.
        Dim meetingCapacityInfo As New IntegerValuePropertyInfo
        With meetingCapacityInfo
            ' From PropertyInfo Class
            .Name = "MeetingCapacity"
            .ColumnName = "CAPACITY"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting Capacity"
            .Description = "Meeting Capacity"
            .IsValueType = True
            .MinValue = 0
            ' Capacity, registrations, wait-list values, meeting length and maximum tickets all
            ' use the bound 0 to 99999, at most five digits.
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        s.Add(meetingCapacityInfo)
        Dim meetingRegistrationsInfo As New IntegerValuePropertyInfo
        With meetingRegistrationsInfo
            ' From PropertyInfo Class
            .Name = "MeetingRegistrations"
            .ColumnName = "REGISTRATIONS"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting Registrations"
            .Description = "Meeting Registrations"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        s.Add(meetingRegistrationsInfo)
        Dim meetingStartDateInfo As New DateValuePropertyInfo
        With meetingStartDateInfo
            ' From PropertyInfo Class
            .Name = "MeetingStartDate"
            .ColumnName = "START_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting Start Date"
            .Description = "Meeting Start Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(meetingStartDateInfo)
        Dim meetingEndDateInfo As New DateValuePropertyInfo
        With meetingEndDateInfo
            ' From PropertyInfo Class
            .Name = "MeetingEndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting End Date"
            .Description = "Meeting End Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(meetingEndDateInfo)
        ' EnforceMtgInventoryFlag maps to the column ENFORCE_INVENTORY_FLAG, whose name drops the
        ' meeting part.
        Dim enforceMtgInventoryFlagInfo As New BooleanValuePropertyInfo
        With enforceMtgInventoryFlagInfo
            ' From PropertyInfo Class
            .Name = "EnforceMtgInventoryFlag"
            .ColumnName = "ENFORCE_INVENTORY_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Enforce Meeting Inventory"
            .Description = "EnforceMtgInventoryFlag"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(enforceMtgInventoryFlagInfo)
        Dim meetingLastRegistrationDateInfo As New DateValuePropertyInfo
        With meetingLastRegistrationDateInfo
            ' From PropertyInfo Class
            .Name = "MeetingLastRegistrationDate"
            .ColumnName = "LAST_REGISTRATION_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting Last Registration Date"
            .Description = "Meeting Last Registration Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(meetingLastRegistrationDateInfo)
        Dim meetingWaitListCapacityInfo As New IntegerValuePropertyInfo
        With meetingWaitListCapacityInfo
            ' From PropertyInfo Class
            .Name = "MeetingWaitListCapacity"
            .ColumnName = "WAIT_LIST_CAPACITY"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting Wait List Capacity"
            .Description = "Meeting Wait List Capacity"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        s.Add(meetingWaitListCapacityInfo)
        Dim meetingWaitListRegistrationsInfo As New IntegerValuePropertyInfo
        With meetingWaitListRegistrationsInfo
            ' From PropertyInfo Class
            .Name = "MeetingWaitListRegistrations"
            .ColumnName = "WAIT_LIST_REGISTRATIONS"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting Wait List Registrations"
            .Description = "Meeting Wait List Registrations"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        s.Add(meetingWaitListRegistrationsInfo)
        ' FacilityMasterCustomer is the only string entry whose length limit is not fixed. It is
        ' read from the runtime parameters each time this schema is built, so a changed setting is
        ' reflected only in schemas built afterwards.
        Dim facilityMasterCustomerInfo As New StringValuePropertyInfo
        With facilityMasterCustomerInfo
            ' From PropertyInfo Class
            .Name = "FacilityMasterCustomer"
            .ColumnName = "FACILITY_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Facility Master Customer"
            .Description = "Facility Master Customer"
            .IsValueType = True
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.UpperCase
            ' PadLeft with '0' and an empty prefix declare left zero-padding. For example, with a
            ' length of 8 a value of 123 would be padded to 00000123.
            .PaddingDirection = StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End With
        s.Add(facilityMasterCustomerInfo)
        ' FacilitySubCustomer is an Integer bounded 0 to 999, with the SUB_SEQUENCE TypeRef.
        Dim facilitySubCustomerInfo As New IntegerValuePropertyInfo
        With facilitySubCustomerInfo
            ' From PropertyInfo Class
            .Name = "FacilitySubCustomer"
            .ColumnName = "FACILITY_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Facility Sub Customer"
            .Description = "Facility Sub Customer"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"
        End With
        s.Add(facilitySubCustomerInfo)
        Dim meetingLengthInfo As New IntegerValuePropertyInfo
        With meetingLengthInfo
            ' From PropertyInfo Class
            .Name = "MeetingLength"
            .ColumnName = "MTG_LENGTH"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting Length"
            .Description = "Meeting Length"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "COUNT_SMALL"
        End With
        s.Add(meetingLengthInfo)
        Dim maximumTicketsInfo As New IntegerValuePropertyInfo
        With maximumTicketsInfo
            ' From PropertyInfo Class
            .Name = "MaximumTickets"
            .ColumnName = "MAX_TICKETS"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Maximum Tickets"
            .Description = "Maximum Tickets"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "int"
        End With
        s.Add(maximumTicketsInfo)
        ' Facilityname is the only entry raised to DefaultAboveStandard. The threshold,
        ' out-of-stock, subscription edition, frequency and ISBN entries further down are set to
        ' DefaultBelowStandard. Every other entry leaves DatabaseFillPriority unset.
        Dim facilitynameInfo As New StringValuePropertyInfo
        With facilitynameInfo
            ' From PropertyInfo Class
            .Name = "Facilityname"
            .ColumnName = "FACILITYNAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Facilityname"
            .Description = "Facilityname"
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.DefaultAboveStandard
            .MaxLength = 80
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(facilitynameInfo)

        ' InventoryFlag maps to the INVENTORIED_FLAG column, whose spelling differs from the
        ' property name.
        Dim inventoryFlagInfo As New BooleanValuePropertyInfo
        With inventoryFlagInfo
            ' From PropertyInfo Class
            .Name = "InventoryFlag"
            .ColumnName = "INVENTORIED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Inventory"
            .Description = "Inventory"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(inventoryFlagInfo)
        Dim allowBackordersFlagInfo As New BooleanValuePropertyInfo
        With allowBackordersFlagInfo
            ' From PropertyInfo Class
            .Name = "AllowBackordersFlag"
            .ColumnName = "ALLOW_BACKORDERS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Allow Backorders"
            .Description = "Allow Backorders"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(allowBackordersFlagInfo)
        ' InvUnitWeight is bounded 0 to 9999.999, which allows four integer digits and three
        ' fractional digits. The D suffix keeps the literal Decimal.
        Dim invUnitWeightInfo As New DecimalValuePropertyInfo
        With invUnitWeightInfo
            ' From PropertyInfo Class
            .Name = "InvUnitWeight"
            .ColumnName = "UNIT_WEIGHT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Inventory Unit Weight"
            .Description = "Inventory Unit Weight"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999.999D
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        s.Add(invUnitWeightInfo)
        Dim nextInvReceiptDateInfo As New DateValuePropertyInfo
        With nextInvReceiptDateInfo
            ' From PropertyInfo Class
            .Name = "NextInvReceiptDate"
            .ColumnName = "NEXT_INVENTORY_RECEIPT_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Next Inventory Receipt Date"
            .Description = "Next Inventory Receipt Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(nextInvReceiptDateInfo)
        ' Totalavailableinventory is an Integer capped at 999999999, nine digits, with the
        ' QUANTITY TypeRef.
        Dim totalavailableinventoryInfo As New IntegerValuePropertyInfo
        With totalavailableinventoryInfo
            ' From PropertyInfo Class
            .Name = "Totalavailableinventory"
            .ColumnName = "TOTALAVAILABLEINVENTORY"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Totalavailableinventory"
            .Description = "Totalavailableinventory"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "QUANTITY"
        End With
        s.Add(totalavailableinventoryInfo)
        ' The three user-defined fields are varchar entries with no MaxLength.
        Dim userDefinedField1Info As New StringValuePropertyInfo
        With userDefinedField1Info
            ' From PropertyInfo Class
            .Name = "UserDefinedField1"
            .ColumnName = "USER_DEFINED_FIELD_1"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "User Defined Field 1"
            .Description = "User Defined Field 1"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(userDefinedField1Info)
        Dim userDefinedField2Info As New StringValuePropertyInfo
        With userDefinedField2Info
            ' From PropertyInfo Class
            .Name = "UserDefinedField2"
            .ColumnName = "USER_DEFINED_FIELD_2"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "User Defined Field 2"
            .Description = "User Defined Field 2"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(userDefinedField2Info)
        Dim userDefinedField3Info As New StringValuePropertyInfo
        With userDefinedField3Info
            ' From PropertyInfo Class
            .Name = "UserDefinedField3"
            .ColumnName = "USER_DEFINED_FIELD_3"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "User Defined Field 3"
            .Description = "User Defined Field 3"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(userDefinedField3Info)
        ' List, Member and Yourprice are the column-backed prices (LIST, MEMBER and YOURPRICE).
        ' They are bounded 0 to 9999999999.99, which allows ten integer digits and two fractional
        ' digits. They are separate entries from ListPrice, MemberPrice and the YourPrice group
        ' near the end, which have no column.
        Dim listInfo As New DecimalValuePropertyInfo
        With listInfo
            ' From PropertyInfo Class
            .Name = "List"
            .ColumnName = "LIST"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "List"
            .Description = "List"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "PRICE"
        End With
        s.Add(listInfo)
        Dim memberInfo As New DecimalValuePropertyInfo
        With memberInfo
            ' From PropertyInfo Class
            .Name = "Member"
            .ColumnName = "MEMBER"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Member"
            .Description = "Member"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "PRICE"
        End With
        s.Add(memberInfo)
        Dim yourpriceInfo As New DecimalValuePropertyInfo
        With yourpriceInfo
            ' From PropertyInfo Class
            .Name = "Yourprice"
            .ColumnName = "YOURPRICE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Yourprice"
            .Description = "Yourprice"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "PRICE"
        End With
        s.Add(yourpriceInfo)
        Dim allowRecurringGiftFlagInfo As New BooleanValuePropertyInfo
        With allowRecurringGiftFlagInfo
            ' From PropertyInfo Class
            .Name = "AllowRecurringGiftFlag"
            .ColumnName = "ALLOW_RECURRING_GIFT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Allow Recurring Gift"
            .Description = "Allow Recurring Gift"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(allowRecurringGiftFlagInfo)
        ' The audit entries map to short column names: AddedBy to ADDOPER, AddedOn to ADDDATE,
        ' ChangedBy to MODOPER and ChangedOn to MODDATE. Both user entries are 20-character,
        ' upper-case USER_ID values.
        Dim addedByInfo As New StringValuePropertyInfo
        With addedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        s.Add(addedByInfo)
        Dim addedOnInfo As New DateValuePropertyInfo
        With addedOnInfo
            ' From PropertyInfo Class
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            ' DateTime.Today is evaluated once, when InitializeSchema runs. The default is the
            ' date on which this schema was built, not the date on which a particular object is
            ' created.
            .DefaultValue = DateTime.Today.Date
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(addedOnInfo)
        Dim changedByInfo As New StringValuePropertyInfo
        With changedByInfo
            ' From PropertyInfo Class
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        s.Add(changedByInfo)
        Dim changedOnInfo As New DateValuePropertyInfo
        With changedOnInfo
            ' From PropertyInfo Class
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(changedOnInfo)
        ' ConcurrencyId is a Long with the same twelve-digit bound as ProductId.
        Dim concurrencyIdInfo As New LongValuePropertyInfo
        With concurrencyIdInfo
            ' From PropertyInfo Class
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            ' DefaultValue 0 equals MinValue, so the declared default sits at the bottom of the
            ' allowed range.
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End With
        s.Add(concurrencyIdInfo)
        ' MeetingSessionTrackCode maps to SESSION_TRACK_CODE and sets no MaxLength.
        Dim meetingSessionTrackCodeInfo As New StringValuePropertyInfo
        With meetingSessionTrackCodeInfo
            ' From PropertyInfo Class
            .Name = "MeetingSessionTrackCode"
            .ColumnName = "SESSION_TRACK_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting Session Track"
            .Description = "Meeting Session Track"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(meetingSessionTrackCodeInfo)
        ' The alternate image names use the FILE_NAME TypeRef but set no MaxLength. Their captions
        ' read 'Alternate 1/2' while the names use Alt1 and Alt2.
        Dim alt1LargeImageFileNameInfo As New StringValuePropertyInfo
        With alt1LargeImageFileNameInfo
            ' From PropertyInfo Class
            .Name = "Alt1LargeImageFileName"
            .ColumnName = "ALT1_LARGE_IMAGE_FILE_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Alternate 1 Large Image"
            .Description = "Alternate 1 Large Image"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "FILE_NAME"
        End With
        s.Add(alt1LargeImageFileNameInfo)
        Dim alt1SmallImageFileNameInfo As New StringValuePropertyInfo
        With alt1SmallImageFileNameInfo
            ' From PropertyInfo Class
            .Name = "Alt1SmallImageFileName"
            .ColumnName = "ALT1_SMALL_IMAGE_FILE_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Alternate 1 Small Image"
            .Description = "Alternate 1 Small Image"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "FILE_NAME"
        End With
        s.Add(alt1SmallImageFileNameInfo)
        Dim alt2LargeImageFileNameInfo As New StringValuePropertyInfo
        With alt2LargeImageFileNameInfo
            ' From PropertyInfo Class
            .Name = "Alt2LargeImageFileName"
            .ColumnName = "ALT2_LARGE_IMAGE_FILE_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Alternate 2 Large Image"
            .Description = "Alternate 2 Large Image"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "FILE_NAME"
        End With
        s.Add(alt2LargeImageFileNameInfo)
        Dim alt2SmallImageFileNameInfo As New StringValuePropertyInfo
        With alt2SmallImageFileNameInfo
            ' From PropertyInfo Class
            .Name = "Alt2SmallImageFileName"
            .ColumnName = "ALT2_SMALL_IMAGE_FILE_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Alternate 2 Small Image"
            .Description = "Alternate 2 Small Image"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "FILE_NAME"
        End With
        s.Add(alt2SmallImageFileNameInfo)
        ' The captions here use the word 'Umbrella' while the property and column names use
        ' 'Group'. Code that looks a property up must use the Name, not the caption.
        Dim groupSaleEndDateInfo As New DateValuePropertyInfo
        With groupSaleEndDateInfo
            ' From PropertyInfo Class
            .Name = "GroupSaleEndDate"
            .ColumnName = "GROUP_SALE_END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Umbrella Sale End Date"
            .Description = "Umbrella Sale End Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(groupSaleEndDateInfo)
        Dim displayGroupSalePriceFlagInfo As New BooleanValuePropertyInfo
        With displayGroupSalePriceFlagInfo
            ' From PropertyInfo Class
            .Name = "DisplayGroupSalePriceFlag"
            .ColumnName = "DISPLAY_GROUP_SALE_PRICE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Display Umbrella Web Sale Pricing?"
            .Description = "Display Umbrella Web Sale Pricing?"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(displayGroupSalePriceFlagInfo)
        ' The group comparison prices use the AMOUNT TypeRef and set no MinValue or MaxValue. The
        ' PRICE entries above, by contrast, carry explicit bounds.
        Dim minimumGroupListComparisonPriceInfo As New DecimalValuePropertyInfo
        With minimumGroupListComparisonPriceInfo
            ' From PropertyInfo Class
            .Name = "MinimumGroupListComparisonPrice"
            .ColumnName = "MIN_GROUP_LIST_COMPARISON_PRICE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Minimum Group List Comparison Price"
            .Description = "Minimum Group List Comparison Price"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "AMOUNT"
        End With
        s.Add(minimumGroupListComparisonPriceInfo)
        Dim maximumGroupListComparisonPriceInfo As New DecimalValuePropertyInfo
        With maximumGroupListComparisonPriceInfo
            ' From PropertyInfo Class
            .Name = "MaximumGroupListComparisonPrice"
            .ColumnName = "MAX_GROUP_LIST_COMPARISON_PRICE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Maximum Group List Comparison Price"
            .Description = "Maximum Group List Comparison Price"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "AMOUNT"
        End With
        s.Add(maximumGroupListComparisonPriceInfo)
        Dim minimumGroupMemberComparisonPriceInfo As New DecimalValuePropertyInfo
        With minimumGroupMemberComparisonPriceInfo
            ' From PropertyInfo Class
            .Name = "MinimumGroupMemberComparisonPrice"
            .ColumnName = "MIN_GROUP_MEMBER_COMPARISON_PRICE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Minimum Group Member Comparison Price"
            .Description = "Minimum Group Member Comparison Price"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "AMOUNT"
        End With
        s.Add(minimumGroupMemberComparisonPriceInfo)
        Dim maximumGroupMemberComparisonPriceInfo As New DecimalValuePropertyInfo
        With maximumGroupMemberComparisonPriceInfo
            ' From PropertyInfo Class
            .Name = "MaximumGroupMemberComparisonPrice"
            .ColumnName = "MAX_GROUP_MEMBER_COMPARISON_PRICE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Maximum Group Member Comparison Price"
            .Description = "Maximum Group Member Comparison Price"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "AMOUNT"
        End With
        s.Add(maximumGroupMemberComparisonPriceInfo)
        Dim preorderAvailableDateInfo As New DateValuePropertyInfo
        With preorderAvailableDateInfo
            ' From PropertyInfo Class
            .Name = "PreorderAvailableDate"
            .ColumnName = "PREORDER_AVAILABLE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Preorder Available Date"
            .Description = "Preorder Available Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(preorderAvailableDateInfo)
        ' The limited-seat and limited-quantity thresholds are Integer entries with no bounds.
        ' Both use DefaultBelowStandard fill priority.
        Dim meetingLimitedSeatsThresholdInfo As New IntegerValuePropertyInfo
        With meetingLimitedSeatsThresholdInfo
            ' From PropertyInfo Class
            .Name = "MeetingLimitedSeatsThreshold"
            .ColumnName = "LIMITED_SEATS_THRESHOLD"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting Limited Seats Threshold"
            .Description = "Meeting Limited Seats Threshold"
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.DefaultBelowStandard
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "int"
        End With
        s.Add(meetingLimitedSeatsThresholdInfo)
        Dim inventoryLimitedQuantityThresholdInfo As New IntegerValuePropertyInfo
        With inventoryLimitedQuantityThresholdInfo
            ' From PropertyInfo Class
            .Name = "InventoryLimitedQuantityThreshold"
            .ColumnName = "LIMITED_QTY_THRESHOLD"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Inventory Limited Quantity Threshold"
            .Description = "Inventory Limited Quantity Threshold"
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.DefaultBelowStandard
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "int"
        End With
        s.Add(inventoryLimitedQuantityThresholdInfo)
        ' This entry is one of the False-default flags and also one of the entries at
        ' DefaultBelowStandard priority.
        Dim inventoryWebDisplayOutOfStockFlagInfo As New BooleanValuePropertyInfo
        With inventoryWebDisplayOutOfStockFlagInfo
            ' From PropertyInfo Class
            .Name = "InventoryWebDisplayOutOfStockFlag"
            .ColumnName = "WEB_DISPLAY_OUT_OF_STOCK_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Inventory Web Display Out Of Stock Flag"
            .Description = "Inventory Web Display Out Of Stock Flag"
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.DefaultBelowStandard
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(inventoryWebDisplayOutOfStockFlagInfo)
        ' The subscription edition entries have captions that differ from their descriptions. The
        ' Description carries the fuller 'Subscription ...' wording.
        Dim subscriptionPrintEditionFlagInfo As New BooleanValuePropertyInfo
        With subscriptionPrintEditionFlagInfo
            ' From PropertyInfo Class
            .Name = "SubscriptionPrintEditionFlag"
            .ColumnName = "PRINT_EDITION_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Print Edition Flag"
            .Description = "Subscription Print Edition Flag"
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.DefaultBelowStandard
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(subscriptionPrintEditionFlagInfo)
        Dim subscriptionDigitalEditionFlagInfo As New BooleanValuePropertyInfo
        With subscriptionDigitalEditionFlagInfo
            ' From PropertyInfo Class
            .Name = "SubscriptionDigitalEditionFlag"
            .ColumnName = "DIGITAL_EDITION_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Digital Edition"
            .Description = "Subscription Digital Edition Flag"
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.DefaultBelowStandard
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(subscriptionDigitalEditionFlagInfo)
        ' SubscriptionFrequency maps to the plain column FREQUENCY and allows 30 characters.
        Dim subscriptionFrequencyInfo As New StringValuePropertyInfo
        With subscriptionFrequencyInfo
            ' From PropertyInfo Class
            .Name = "SubscriptionFrequency"
            .ColumnName = "FREQUENCY"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Frequency"
            .Description = "Frequency"
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.DefaultBelowStandard
            .MaxLength = 30
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(subscriptionFrequencyInfo)
        ' InventoryIsbn and DigitalContentDeliveryIsbn share the caption "ISBN" and a 20-character
        ' limit. Only Name, ColumnName (INV_ISBN versus ECD_ISBN) and Description tell them apart.
        Dim inventoryIsbnInfo As New StringValuePropertyInfo
        With inventoryIsbnInfo
            ' From PropertyInfo Class
            .Name = "InventoryIsbn"
            .ColumnName = "INV_ISBN"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "ISBN"
            .Description = "Inventory product ISBN"
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.DefaultBelowStandard
            .MaxLength = 20
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(inventoryIsbnInfo)
        Dim digitalContentDeliveryIsbnInfo As New StringValuePropertyInfo
        With digitalContentDeliveryIsbnInfo
            ' From PropertyInfo Class
            .Name = "DigitalContentDeliveryIsbn"
            .ColumnName = "ECD_ISBN"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "ISBN"
            .Description = "Digital Content Delivery ISBN"
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.DefaultBelowStandard
            .MaxLength = 20
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(digitalContentDeliveryIsbnInfo)
        Dim shoppingCartTagInfo As New StringValuePropertyInfo
        With shoppingCartTagInfo
            ' From PropertyInfo Class
            .Name = "ShoppingCartTag"
            .ColumnName = "SHOPPING_CART_TAG"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "ShoppingCartTag"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(shoppingCartTagInfo)
        ' ProductURL allows 150 characters and uses the URL TypeRef.
        Dim productURLInfo As New StringValuePropertyInfo
        With productURLInfo
            ' From PropertyInfo Class
            .Name = "ProductURL"
            .ColumnName = "PRODUCT_URL"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Product URL"
            .Description = ""
            .IsValueType = True
            .MaxLength = 150
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "URL"
        End With
        s.Add(productURLInfo)
        Dim eligibleForFreeShippingInfo As New BooleanValuePropertyInfo
        With eligibleForFreeShippingInfo
            ' From PropertyInfo Class
            .Name = "EligibleForFreeShipping"
            .ColumnName = "ELIGIBLE_FOR_FREE_SHIPPING_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Eligible For Free Shipping"
            .Description = "Eligible For Free Shipping"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(eligibleForFreeShippingInfo)
        ' ShowEmployeesToNonManagersFlag sets no DefaultValue.
        Dim showEmployeesToNonManagersFlagInfo As New BooleanValuePropertyInfo
        With showEmployeesToNonManagersFlagInfo
            ' From PropertyInfo Class
            .Name = "ShowEmployeesToNonManagersFlag"
            .ColumnName = "SHOW_EMPLOYEES_TO_NON_MANAGERS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Show Employees to Non-Managers"
            .Description = "ShowEmployeesToNonManagersFlag"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(showEmployeesToNonManagersFlagInfo)
        Dim hasSessionsFlagInfo As New BooleanValuePropertyInfo
        With hasSessionsFlagInfo
            ' From PropertyInfo Class
            .Name = "HasSessionsFlag"
            .ColumnName = "HAS_SESSIONS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Has Sessions Flag"
            .Description = "Has Sessions Flag"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(hasSessionsFlagInfo)
        Dim allowRegistrationOfOthersFlagInfo As New BooleanValuePropertyInfo
        With allowRegistrationOfOthersFlagInfo
            ' From PropertyInfo Class
            .Name = "AllowRegistrationOfOthersFlag"
            .ColumnName = "ALLOW_REGISTRATION_OF_OTHERS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Allow Registrant to Register Others"
            .Description = "Allow Registration Of Others Flag"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        s.Add(allowRegistrationOfOthersFlagInfo)
        ' All eight of the SEO, alt-text and PageUrlMask strings declare DefaultValue "Y" and
        ' MaxLength 8000. 8000 is the largest MaxLength in this schema.
        Dim seoTitleContentInfo As New StringValuePropertyInfo
        With seoTitleContentInfo
            ' From PropertyInfo Class
            .Name = "SEOTitleContent"
            .ColumnName = "SEO_TITLE_CONTENT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "SEO Title Content"
            .Description = "SEO Title Content"
            .IsValueType = True
            .DefaultValue = "Y"
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(seoTitleContentInfo)
        Dim seoDescriptionContentInfo As New StringValuePropertyInfo
        With seoDescriptionContentInfo
            ' From PropertyInfo Class
            .Name = "SEODescriptionContent"
            .ColumnName = "SEO_DESCRIPTION_CONTENT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "SEO Description Content"
            .Description = "SEO Description Content"
            .IsValueType = True
            .DefaultValue = "Y"
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(seoDescriptionContentInfo)
        Dim seoTwitterUsernameInfo As New StringValuePropertyInfo
        With seoTwitterUsernameInfo
            ' From PropertyInfo Class
            .Name = "SEOTwitterUsername"
            .ColumnName = "SEO_TWITTER_USERNAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "SEO Twitter Username"
            .Description = "SEO Twitter Username"
            .IsValueType = True
            .DefaultValue = "Y"
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(seoTwitterUsernameInfo)
        Dim seoKeywordsContentInfo As New StringValuePropertyInfo
        With seoKeywordsContentInfo
            ' From PropertyInfo Class
            .Name = "SEOKeywordsContent"
            .ColumnName = "SEO_KEYWORDS_CONTENT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "SEO Keywords Content"
            .Description = "SEO Keywords Content"
            .IsValueType = True
            .DefaultValue = "Y"
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(seoKeywordsContentInfo)
        Dim defaultImageAltTextInfo As New StringValuePropertyInfo
        With defaultImageAltTextInfo
            ' From PropertyInfo Class
            .Name = "DefaultImageAltText"
            .ColumnName = "DEFAULT_IMAGE_ALT_TEXT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Default Image Alt Text"
            .Description = "Default Image Alt Text"
            .IsValueType = True
            .DefaultValue = "Y"
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(defaultImageAltTextInfo)
        Dim alt1ImageAltTextInfo As New StringValuePropertyInfo
        With alt1ImageAltTextInfo
            ' From PropertyInfo Class
            .Name = "Alt1ImageAltText"
            .ColumnName = "ALT1_IMAGE_ALT_TEXT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Alt1 Image Alt Text"
            .Description = "Alt1 Image Alt Text"
            .IsValueType = True
            .DefaultValue = "Y"
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(alt1ImageAltTextInfo)
        Dim alt2ImageAltTextInfo As New StringValuePropertyInfo
        With alt2ImageAltTextInfo
            ' From PropertyInfo Class
            .Name = "Alt2ImageAltText"
            .ColumnName = "ALT2_IMAGE_ALT_TEXT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Alt2 Image Alt Text"
            .Description = "Alt2 Image Alt Text"
            .IsValueType = True
            .DefaultValue = "Y"
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(alt2ImageAltTextInfo)
        Dim pageUrlMaskInfo As New StringValuePropertyInfo
        With pageUrlMaskInfo
            ' From PropertyInfo Class
            .Name = "PageUrlMask"
            .ColumnName = "PAGE_URL_MASK"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Page URL Mask"
            .Description = "Page URL Mask"
            .IsValueType = True
            .DefaultValue = "Y"
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        s.Add(pageUrlMaskInfo)
        ' The Name uses the DCD prefix while the column uses ECD. Both spellings must be kept
        ' exactly as written.
        Dim dcdPreorderAvailableDateInfo As New DateValuePropertyInfo
        With dcdPreorderAvailableDateInfo
            ' From PropertyInfo Class
            .Name = "DCDPreorderAvailableDate"
            .ColumnName = "ECD_PREORDER_AVAILABLE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "DCD Preorder Available Date"
            .Description = "DCD Preorder Available Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        s.Add(dcdPreorderAvailableDateInfo)
        ' Code-valued entries differ from the plain ones. Their .NET type is AppCode, their
        ' PropertyType is Code, and the code set is narrowed by CodeParameter entries instead of a
        ' MaxLength or TypeRef. ProductType, ProductClass and ProductStatus pass only a Type
        ' parameter.
        Dim productTypeCodeInfo As New CodePropertyInfo
        With productTypeCodeInfo
            .Name = "ProductTypeCode"
            .ColumnName = "PRODUCT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Product Type"
            .Description = "Product Type"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
        End With
        s.Add(productTypeCodeInfo)
        Dim productClassCodeInfo As New CodePropertyInfo
        With productClassCodeInfo
            .Name = "ProductClassCode"
            .ColumnName = "PRODUCT_CLASS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Product Class"
            .Description = "Product Class"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_CLASS", False))
        End With
        s.Add(productClassCodeInfo)
        Dim productStatusCodeInfo As New CodePropertyInfo
        With productStatusCodeInfo
            .Name = "ProductStatusCode"
            .ColumnName = "PRODUCT_STATUS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Product Status"
            .Description = "Product Status"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_STATUS", False))
        End With
        s.Add(productStatusCodeInfo)
        ' PackageSelectionTypeCode passes both a Type and a Subsystem parameter, adding Type
        ' first.
        Dim packageSelectionTypeCodeInfo As New CodePropertyInfo
        With packageSelectionTypeCodeInfo
            .Name = "PackageSelectionTypeCode"
            .ColumnName = "PACKAGE_SELECTION_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Package Selection Type"
            .Description = "Package Selection Type"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Type", "PACKAGE_SELECTION_TYPE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "PCK", False))
        End With
        s.Add(packageSelectionTypeCodeInfo)
        ' WebShippingMessageCode passes the same two parameter names as PackageSelectionTypeCode
        ' but adds Subsystem first, so the two entries hold their parameters in opposite order.
        Dim webShippingMessageCodeInfo As New CodePropertyInfo
        With webShippingMessageCodeInfo
            .Name = "WebShippingMessageCode"
            .ColumnName = "WEB_SHIPPING_MESSAGE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Web Shipping Message"
            .Description = "Web Shipping Message"
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "INV", False))
            .Parameters.Add(New CodeParameter("Type", "WEB_SHIPPING_MESSAGE", False))
        End With
        s.Add(webShippingMessageCodeInfo)
        ' List entries have no ColumnName and set IsValueType False. Instead, a Relationship names
        ' the target collection interface and the pairs of properties that link the two sides.
        ' Here this item's ProductId is paired with ProductId on IMeetingProducts, flagged
        ' ChildKey, and the relationship type is OneToManyTraversing.
        Dim meetingProductsInfo As New ListPropertyInfo
        With meetingProductsInfo
            .Name = "MeetingProducts"
            .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingProducts)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Meeting Product Details"
            .Description = "Meeting Product Details"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingProducts)
            ' All four list relationships in this schema set MinOccurs and MaxOccurs to the same
            ' values.
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ChildKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToManyTraversing
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(meetingProductsInfo)
        ' MeetingSessionProductTracks has the same shape as MeetingProducts: it is keyed on
        ' ProductId on both sides and targets its own interface.
        Dim meetingSessionProductTracksInfo As New ListPropertyInfo
        With meetingSessionProductTracksInfo
            .Name = "MeetingSessionProductTracks"
            .Type = GetType(CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Session Product Tracks"
            .Description = "Session Product Tracks"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ChildKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToManyTraversing
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(meetingSessionProductTracksInfo)
        ' RelatedCustomers targets an interface from the ProductInfo namespace, while the other
        ' lists target the MeetingInfo and WebInfo namespaces. It is keyed the same way on
        ' ProductId.
        Dim relatedCustomersInfo As New ListPropertyInfo
        With relatedCustomersInfo
            ' From PropertyInfo Class
            .Name = "RelatedCustomers"
            .Type = GetType(CALNENIX.API.ProductInfo.IProductRelatedCustomers)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Related Customers"
            .Description = "Related Customers"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductRelatedCustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ChildKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToManyTraversing
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(relatedCustomersInfo)
        Dim subProductsInfo As New ListPropertyInfo
        With subProductsInfo
            ' Unlike the other lists, this one targets ICalmedorWebProductViewList and is keyed on
            ' product code rather than ProductId.
            .Name = "SubProducts"
            .Type = GetType(CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Sub Products"
            .Description = "Sub Products"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' On this side ProductCode is the 24-character string declared above. Renaming either
            ' the ProductCode entry or the target list's ParentProduct property breaks this
            ' pairing.
            .Relationship.Add(New RelationshipPair("ProductCode", "ParentProduct", True, ValuePropogationFlags.ChildKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToManyTraversing
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(subProductsInfo)
        ' From here to the end the entries set no ColumnName, no TypeRef and no limits or
        ' defaults. They declare only name, .NET type, caption, description and access, which
        ' separates them from the table-backed entries above.
        Dim isFeaturedInfo As New BooleanValuePropertyInfo
        With isFeaturedInfo
            ' From PropertyInfo Class
            .Name = "IsFeatured"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Is Featured Product"
            .Description = "This flag indicate if the product is featured on the website."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(isFeaturedInfo)
        Dim isPromotionalInfo As New BooleanValuePropertyInfo
        With isPromotionalInfo
            ' From PropertyInfo Class
            .Name = "IsPromotional"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Is Promotional Product"
            .Description = "This flag indicate if the product is promotional on the website."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(isPromotionalInfo)
        ' ListPrice is distinct from the column-backed List entry and, unlike it, has no bounds.
        ' The same holds for MemberPrice compared with Member.
        Dim listPriceInfo As New DecimalValuePropertyInfo
        With listPriceInfo
            ' From PropertyInfo Class
            .Name = "ListPrice"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "List Price"
            .Description = "List Price"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(listPriceInfo)
        Dim listPriceInBaseCurrencyInfo As New DecimalValuePropertyInfo
        With listPriceInBaseCurrencyInfo
            ' From PropertyInfo Class
            .Name = "ListPriceInBaseCurrency"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "List Price In Base Currency"
            .Description = "List Price In Base Currency"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(listPriceInBaseCurrencyInfo)
        ' MeetingEndTime and MeetingStartTime are the only entries here typed as TimeSpan and
        ' described with ObjectValuePropertyInfo. TimeSpan is a structure, which matches
        ' IsValueType True.
        Dim meetingEndTimeInfo As New ObjectValuePropertyInfo
        With meetingEndTimeInfo
            ' From PropertyInfo Class
            .Name = "MeetingEndTime"
            .Type = GetType(TimeSpan)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting End Time"
            .Description = "Meeting End Time"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(meetingEndTimeInfo)
        Dim meetingStartTimeInfo As New ObjectValuePropertyInfo
        With meetingStartTimeInfo
            ' From PropertyInfo Class
            .Name = "MeetingStartTime"
            .Type = GetType(TimeSpan)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Meeting Start Time"
            .Description = "Meeting Start Time"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(meetingStartTimeInfo)
        Dim memberPriceInfo As New DecimalValuePropertyInfo
        With memberPriceInfo
            ' From PropertyInfo Class
            .Name = "MemberPrice"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Member Price"
            .Description = "Member Price"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(memberPriceInfo)
        Dim memberPriceInBaseCurrencyInfo As New DecimalValuePropertyInfo
        With memberPriceInBaseCurrencyInfo
            ' From PropertyInfo Class
            .Name = "MemberPriceInBaseCurrency"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Member PriceIn Base Currency"
            .Description = "Member PriceIn Base Currency"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(memberPriceInBaseCurrencyInfo)
        ' StartDate is distinct from MeetingStartDate, which is the entry mapped to the START_DATE
        ' column.
        Dim startDateInfo As New DateValuePropertyInfo
        With startDateInfo
            ' From PropertyInfo Class
            .Name = "StartDate"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Start Date"
            .Description = "Start Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(startDateInfo)
        ' The YourPrice group (currency code, base-currency amount, max badges, rate code, rate
        ' structure and schedule id) declares only types. None of its strings has a length limit
        ' and the integer has no bounds.
        Dim yourPriceCurrencyCodeInfo As New StringValuePropertyInfo
        With yourPriceCurrencyCodeInfo
            ' From PropertyInfo Class
            .Name = "YourPriceCurrencyCode"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Your Price Currency Code"
            .Description = "Your Price Currency Code"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(yourPriceCurrencyCodeInfo)
        Dim yourPriceInBaseCurrencyInfo As New DecimalValuePropertyInfo
        With yourPriceInBaseCurrencyInfo
            ' From PropertyInfo Class
            .Name = "YourPriceInBaseCurrency"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Your Price In Base Currency"
            .Description = "Your Price In Base Currency"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(yourPriceInBaseCurrencyInfo)
        Dim yourPriceMaxBadgesInfo As New IntegerValuePropertyInfo
        With yourPriceMaxBadgesInfo
            ' From PropertyInfo Class
            .Name = "YourPriceMaxBadges"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Your Price Max Badges"
            .Description = "Your Price Max Badges"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(yourPriceMaxBadgesInfo)
        Dim yourPriceRateCodeInfo As New StringValuePropertyInfo
        With yourPriceRateCodeInfo
            ' From PropertyInfo Class
            .Name = "YourPriceRateCode"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Your Price Rate Code"
            .Description = "Your Price Rate Code"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(yourPriceRateCodeInfo)
        Dim yourPriceRateStructureInfo As New StringValuePropertyInfo
        With yourPriceRateStructureInfo
            ' From PropertyInfo Class
            .Name = "YourPriceRateStructure"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Your Price Rate Structure"
            .Description = "Your Price Rate Structure"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(yourPriceRateStructureInfo)
        Dim yourPriceScheduleIdInfo As New StringValuePropertyInfo
        With yourPriceScheduleIdInfo
            ' From PropertyInfo Class
            .Name = "YourPriceScheduleId"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Your Price Schedule Id"
            .Description = "Your Price Schedule Id"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        s.Add(yourPriceScheduleIdInfo)
        ' The schema is handed to Schemas only after every entry has been added to it. Entries
        ' added to s after this call are not part of the registration made here.
        Schemas.Add(s)
    End Sub

    ''' <summary>
    ''' Get the associated Property Descriptors (typically used in a UI context for data binding)
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Being Shared, this function works without an instance and cannot read the _ItemType
        ' field set by InitializeClass. It therefore resolves the item type itself from
        ' IWebProductInfo, the same interface InitializeClass uses.
        Dim t As Type
        Dim m As System.Reflection.MethodInfo

        ' If GetAPITypeForInterface returned Nothing, the GetMethod call on t that follows would
        ' raise NullReferenceException.
        t = App.GetAPITypeForInterface(GetType(IWebProductInfo))
        ' Looks for a public static method named PropertyDescriptors on the item type, including
        ' one inherited from a base class because FlattenHierarchy is set. Called without
        ' parameter types, GetMethod raises AmbiguousMatchException when more than one overload of
        ' that name matches.
        m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public _
            Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        If m Is Nothing Then
            ' When the item type offers no such method, the descriptors come from
            ' TypeDescriptor.GetProperties for the type, which lists its properties as seen by the
            ' component model.
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' Invoke(Nothing, Nothing) calls the static method with no target and no arguments, so
            ' the method found must take no parameters. If it returns something other than a
            ' PropertyDescriptorCollection, the CType raises InvalidCastException.
            Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class

End Namespace
