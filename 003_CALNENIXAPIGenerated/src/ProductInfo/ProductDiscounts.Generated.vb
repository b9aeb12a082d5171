Option Explicit On
Option Strict On

Namespace ProductInfo

  '''<summary>A collection of ProductDiscount objects.</summary>
  <Serializable(), _
  System.ComponentModel.ListBindable(True), _
  System.ComponentModel.Bindable(True), _
  System.ComponentModel.Description("A collection of ProductDiscount objects.")> _
  Public Class ProductDiscounts
    Inherits Core.BusinessObjectCollection
    Implements API.ProductInfo.IProductDiscounts

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialization constructor that passes the stored state to the base class. The class is
    ''' marked Serializable, so deserialization that builds it through this signature needs this
    ''' constructor to stay.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " ProductDiscounts Initialization "

    Protected Overrides Sub InitializeClass()

      ' A name already given through the constructor is kept; the default applies only when Name
      ' is empty.
      If Name.Length = 0 Then
        Name = "ProductDiscounts"
      End If

      ' Places the collection in the Products namespace for lookups that use CALNENIXNamespace.
      CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo

      _ListInterface = GetType(API.ProductInfo.IProductDiscounts)
      ' The concrete list and item types are resolved at runtime from their interfaces through
      ' App, rather than fixed to a class here. A replacement registered for the interface is
      ' therefore picked up without editing this file.
      _ListType = App.GetAPITypeForInterface(_ListInterface)

      _ItemInterface = GetType(API.ProductInfo.IProductDiscount)
      ' The item type is resolved the same way as the list type, so both follow whatever App maps
      ' the interfaces to.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub


#End Region

#Region " ProductDiscounts Properties "
    ''' <summary>
    ''' Overloads hides the base Item and returns the typed interface through DirectCast. An element
    ''' of another type in the list makes the cast throw.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(nIndex As Integer) As API.ProductInfo.IProductDiscount Implements CALNENIX.API.ProductInfo.IProductDiscounts.Item
      Get
        ' An index outside 0 to Count - 1 returns Nothing instead of throwing, so callers must
        ' check the result. VB's And does not short-circuit, but both comparisons are plain
        ' integer tests, so evaluating both is harmless.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), API.ProductInfo.IProductDiscount)
        Else
          Return Nothing
        End If
      End Get
    End Property

#End Region

#Region " ProductDiscounts Methods "

    ''' <summary>Load a collection of ProductDiscount objects.</summary>
    Public Overridable Overloads Sub Fill(ProductDiscountId As String, OrganizationId As String, OrganizationUnitId As String) _
    Implements API.ProductInfo.IProductDiscounts.Fill
      ' Reset clears any criteria left from an earlier load, so only these three key values filter
      ' the rows. The three filters match the key columns with KeyPosition 1 to 3.
      Filter.Reset()
      Filter.Add("ProductDiscountId", ProductDiscountId)
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Me.Fill()
    End Sub

    ''' <summary>Add the specified ProductDiscount to the ProductDiscounts collection.</summary>
    ''' <param name="item">ProductDiscount to be added to the ProductDiscounts colleciton.</param>
    Public Overloads Function Add(item As API.ProductInfo.IProductDiscount) As Integer _
    Implements API.ProductInfo.IProductDiscounts.Add
      MyBase.Add(item)
      ' Returns the last index after the add. This is the new item's position only when the base
      ' Add appends at the end.
      Return Me.Count - 1
    End Function

    ''' <summary>Add a new ProductDiscount to the ProductDiscounts collection.</summary>
    Public Overloads Function AddNew() As API.ProductInfo.IProductDiscount _
    Implements API.ProductInfo.IProductDiscounts.AddNew
      ' DirectCast throws if the base creates an object that does not implement IProductDiscount.
      Return DirectCast(MyBase.AddNew, API.ProductInfo.IProductDiscount)
    End Function

    ''' <summary>Create a new ProductDiscount, but do not add it to the ProductDiscounts collection.</summary>
    ''' <returns>The new ProductDiscount object.</returns>
    Public Overloads Function CreateNew() As API.ProductInfo.IProductDiscount _
    Implements API.ProductInfo.IProductDiscounts.CreateNew
      Dim businessObject = MyBase.BaseCreateNew()
      ' The object is not placed in the collection, so the flag is what marks it as new rather
      ' than loaded. Callers must Add it themselves if it is to be part of this list.
      businessObject.IsNewObjectFlag = True
      Return DirectCast(businessObject, API.ProductInfo.IProductDiscount)
    End Function

    ''' <summary>Removes the specified ProductDiscount from the ProductDiscounts collection.</summary>
    Public Overloads Sub Remove(item As API.ProductInfo.IProductDiscount) _
    Implements API.ProductInfo.IProductDiscounts.Remove
      MyBase.Remove(item)

    End Sub

#End Region

#Region "Convenience Methods"

    Public Overridable Overloads Sub CreateAutomaticDiscount(DiscountPercentage As Double, Optional DiscountAmount As Double = 0.0, Optional Products() As API.ProductInfo.IProduct = Nothing, Optional RateStructure As API.ProductInfo.IRateStructure = Nothing, _
                                       Optional RateCode As Core.ICode = Nothing, Optional ProductClass As Core.ICode = Nothing, Optional PurchasingGroup As API.OrderInfo.IOrderPurchasingGroup = Nothing, Optional Customer As API.CustomerInfo.ICustomer = Nothing, Optional MarketCode As String = "", Optional SalesMethod As String = "") _
    Implements API.ProductInfo.IProductDiscounts.CreateAutomaticDiscount
      ' Overridable so that a derived class can supply the behaviour. Calling this implementation
      ' always throws, whatever arguments are given.
      Throw New NotImplementedException(" CreateAutomaticDiscount is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Overloads Sub CreateManualDiscount(DiscountPercentage As Double, Optional DiscountAmount As Double = 0.0, Optional QuantityFrom As Integer = -1, Optional QuantityTo As Integer = -1) _
    Implements API.ProductInfo.IProductDiscounts.CreateManualDiscount
      ' Like CreateAutomaticDiscount, this always throws here. Quantity defaults of -1 are outside
      ' the 0 to 99999 range declared for QuantityFrom and QuantityTo.
      Throw New NotImplementedException(" CreateManualDiscount is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
#End Region

#Region " ProductDiscounts Schema Definition "

    Protected Overrides Sub InitializeSchema()

      Dim schema As Core.ISchema = New Core.Schema
      ' Reads _ListInterface, which InitializeClass sets, so InitializeClass must run before this
      ' method or FullName throws a NullReferenceException on Nothing.
      schema.Name = _ListInterface.FullName

      schema.ItemCaption = "Product Discount"
      schema.TableName = "PRODUCT_DISCOUNT"
      schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

      Dim listProp As Core.ListPropertyInfo
      Dim stringProp As Core.StringValuePropertyInfo
      Dim booleanProp As Core.BooleanValuePropertyInfo
      Dim dateProp As Core.DateValuePropertyInfo
      Dim integerProp As Core.IntegerValuePropertyInfo
      Dim longProp As Core.LongValuePropertyInfo
      Dim decimalProp As Core.DecimalValuePropertyInfo
      Dim codeProp As Core.CodePropertyInfo

      '--------------------------------------------------------------------------------------------------------------------------------------
      ' Define Properties

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "ProductDiscountId"
        .ColumnName = "PRODUCT_DISCOUNT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Discount ID"
        .Description = "This value property displays the product discount ID."
        .IsValueType = True
        .IsRequired = True
        .Unique = True
        ' ProductDiscountId, OrganizationId and OrganizationUnitId form the three-part key in
        ' positions 1, 2 and 3. Fill filters on the same three fields, and Details propagates
        ' them.
        .KeyPosition = 1
        ' The ID must hold 1 to 12 characters and be upper case.
        .MinLength = 1
        .MaxLength = 12
        .Capitalization = Enumerations.CapitalizationRuleEnum.uppercase
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      schema.PropertyInfoList.Add(stringProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        ' Organization and org unit cannot be changed on insert or on update. They must come from
        ' the creating context, not from user edits.
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.uppercase
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "ORG"
      End With
      schema.PropertyInfoList.Add(stringProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 3
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.uppercase
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "ORG"
      End With
      schema.PropertyInfoList.Add(stringProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 120
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "varchar"
      End With
      schema.PropertyInfoList.Add(stringProp)

      booleanProp = New Core.BooleanValuePropertyInfo
      With booleanProp
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Active"
        .Description = "This value property allows for the setting of the Active flag."
        .IsValueType = True
        ' New discounts start active; every other flag in this schema defaults to False.
        .DefaultValue = True
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "YES_NO"
      End With
      schema.PropertyInfoList.Add(booleanProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "ProductOrganizationUnitId"
        .ColumnName = "PRODUCT_ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Member Org Unit"
        .Description = "This value property displays the product organization ID."
        .IsValueType = True
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.uppercase
        ' Access is ReadOnly, unlike the other data fields, which use Full.
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      schema.PropertyInfoList.Add(stringProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "ParentProduct"
        .ColumnName = "PARENT_PRODUCT"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Parent Product"
        .Description = "This value property displays the parent product.."
        .IsValueType = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "PRODUCT_CODE"
      End With
      schema.PropertyInfoList.Add(stringProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "ProductCode"
        .ColumnName = "PRODUCT_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Product Code"
        .Description = "This value property displays the product code."
        .IsValueType = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "PRODUCT_CODE"
      End With
      schema.PropertyInfoList.Add(stringProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "MemberParentProduct"
        .ColumnName = "MEMBER_PARENT_PRODUCT"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Parent Product"
        .Description = "This value property displays the parent product."
        .IsValueType = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "PRODUCT_CODE"
      End With
      schema.PropertyInfoList.Add(stringProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "MemberProductCode"
        .ColumnName = "MEMBER_PRODUCT_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Product Code"
        .Description = "This value property displays the product code."
        .IsValueType = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "PRODUCT_CODE"
      End With
      schema.PropertyInfoList.Add(stringProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Customer ID"
        .Description = "This value property displays the customer ID."
        .IsValueType = True
        ' The length comes from the runtime parameter CustomerIDLength, not from a fixed number,
        ' so it can differ between installations. CInt throws if that value does not fit in an
        ' Integer.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.uppercase
        ' Customer IDs are left-padded with the character 0. For example, with a length of 8,
        ' "123" would become "00000123".
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.paddingOnLeft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "CUSTOMER_ID"
        .IsAvailableforAdvancedSearch = True
      End With
      schema.PropertyInfoList.Add(stringProp)

      integerProp = New Core.IntegerValuePropertyInfo
      With integerProp
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Sub ID"
        .Description = "This value property displays the subcustomer ID."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0
        ' Sub customer IDs lie from 0 to 999 and default to 0.
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "SUB_SEQUENCE"
      End With
      schema.PropertyInfoList.Add(integerProp)

      longProp = New Core.LongValuePropertyInfo
      With longProp
        .Name = "QuantityFrom"
        .ColumnName = "QTY_FROM"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Quantity from"
        .Description = "This value property displays the minimum amount of the product you must purchase to receive the discount."
        .IsValueType = True
        ' QuantityFrom and QuantityTo share the range 0 to 99999.
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "QUANTITY"
      End With
      schema.PropertyInfoList.Add(longProp)

      longProp = New Core.LongValuePropertyInfo
      With longProp
        .Name = "QuantityTo"
        .ColumnName = "QTY_TO"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "To"
        .Description = "This value property displays the maximum amount of the product you can purchase and still recieve the diiscount."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "QUANTITY"
      End With
      schema.PropertyInfoList.Add(longProp)

      dateProp = New Core.DateValuePropertyInfo
      With dateProp
        .Name = "EffectiveBeginDate"
        .ColumnName = "EFFECTIVE_BEGIN_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Valid from"
        .Description = "This value property displays the effective begin date."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "datetime"
      End With
      schema.PropertyInfoList.Add(dateProp)

      dateProp = New Core.DateValuePropertyInfo
      With dateProp
        .Name = "EffectiveEndDate"
        .ColumnName = "EFFECTIVE_END_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Valid thru"
        .Description = "This value property displays the effective end date."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "datetime"
      End With
      schema.PropertyInfoList.Add(dateProp)

      decimalProp = New Core.DecimalValuePropertyInfo
      With decimalProp
        .Name = "DiscountPercentage"
        .ColumnName = "DISCOUNT_PCT"
        .Type = GetType(Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Discount Percent"
        .Description = "This value property displays the percentage discount."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0
        ' The percentage is bounded from 0 to 100 and defaults to 0.
        .MaxValue = 100
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "PERCENTAGE_MEDIUM"
        .IsAvailableforAdvancedSearch = True
      End With
      schema.PropertyInfoList.Add(decimalProp)

      booleanProp = New Core.BooleanValuePropertyInfo
      With booleanProp
        .Name = "ManualFlag"
        .ColumnName = "MANUAL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Manual Discount"
        .Description = "This value proeprty allows for the setting of the Manual Discount flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "YES_NO"
        .IsAvailableforAdvancedSearch = True
      End With
      schema.PropertyInfoList.Add(booleanProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn are optional and stay
        ' empty until a change is made.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.uppercase
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "USER_ID"

      End With
      schema.PropertyInfoList.Add( _
      stringProp)

      dateProp = New Core.DateValuePropertyInfo
      With dateProp
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record  was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "datetime"
      End With
      schema.PropertyInfoList.Add( _
      dateProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.uppercase
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "USER_ID"
      End With
      schema.PropertyInfoList.Add( _
      stringProp)

      dateProp = New Core.DateValuePropertyInfo
      With dateProp
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "datetime"
      End With
      schema.PropertyInfoList.Add( _
      dateProp)

      longProp = New Core.LongValuePropertyInfo
      With longProp
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        ' The upper bound 999999999999 has twelve digits. It exceeds the Integer range but fits in
        ' Long, which this property uses.
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.PropertyInfoList.Add(longProp)

      booleanProp = New Core.BooleanValuePropertyInfo
      With booleanProp
        .Name = "OrderLevelFlag"
        .ColumnName = "ORDER_LEVEL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Order Level"
        .Description = "This value property allows for the setting of the Order Level flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "YES_NO"
      End With
      schema.PropertyInfoList.Add(booleanProp)

      booleanProp = New Core.BooleanValuePropertyInfo
      With booleanProp
        .Name = "FlatAmountFlag"
        .ColumnName = "FLAT_AMOUNT_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Fixed Line Level"
        .Description = "This value property allows for the setting of the Fixed Line Level flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "YES_NO"
      End With
      schema.PropertyInfoList.Add(booleanProp)

      decimalProp = New Core.DecimalValuePropertyInfo
      With decimalProp
        .Name = "FlatDiscountAmount"
        .ColumnName = "FLAT_DISCOUNT_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Fixed Amount"
        .Description = "This value property displays the flat discount amount."
        .IsValueType = True
        ' The range allows negative amounts, up to ten integer digits and two decimals. The D
        ' suffix keeps both bounds as Decimal rather than Double.
        .MinValue = -9999999999.99D
        .MaxValue = 9999999999.99D
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "PRICE"
      End With
      schema.PropertyInfoList.Add(decimalProp)

      booleanProp = New Core.BooleanValuePropertyInfo
      With booleanProp
        .Name = "ManualOverrideFlag"
        .ColumnName = "MANUAL_OVERRIDE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Manual Override"
        .Description = "This value property allows for the setting of the Override Manually flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "YES_NO"
      End With
      schema.PropertyInfoList.Add(booleanProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "MarketCode"
        .ColumnName = "MARKET_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Market Code"
        .Description = "This value property displays the market code."
        .IsValueType = True
        .Capitalization = Enumerations.CapitalizationRuleEnum.uppercase
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "CODE_CODE"
      End With
      schema.PropertyInfoList.Add(stringProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        .Name = "PurchasingGroup"
        .ColumnName = "PURCHASING_GROUP"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Purchasing Group"
        .Description = "This value property displays the purchasing group."
        .IsValueType = True
        ' PurchasingGroup is limited to 24 characters; MarketCode, with the same TypeRef, declares
        ' no MaxLength.
        .MaxLength = 24
        .Capitalization = Enumerations.CapitalizationRuleEnum.uppercase
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "CODE_CODE"
      End With
      schema.PropertyInfoList.Add(stringProp)

      booleanProp = New Core.BooleanValuePropertyInfo
      With booleanProp
        .Name = "QuantityDiscountDisplayForOnlineCustomersFlag"
        .ColumnName = "QTY_DISCOUNT_DISPLAY_FOR_ONLINE_CUSTOMERS_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Display on Web/Mobile for All Customers"
        .Description = "This value property controls if this discount need to be shown online on Purchase More and Save control."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Full
        .TypeRef = "YES_NO"
      End With
      schema.PropertyInfoList.Add(booleanProp)

      codeProp = New Core.CodePropertyInfo
      With codeProp
        .Name = "RateCode"
        .ColumnName = "RATE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppCode)
        .Caption = "Rate Code"
        .Description = "This code property displays the Rate Code."
        .AccessModifier = Enumerations.AccessModifiers.Full
        ' The rate code list is narrowed by two literal parameters, subsystem PROD and type RATE.
        .Parameters.Add(New Core.CodeParameter("Subsystem", "PROD", False))
        .Parameters.Add(New Core.CodeParameter("Type", "RATE", False))
      End With
      schema.PropertyInfoList.Add(codeProp)

      codeProp = New Core.CodePropertyInfo
      With codeProp
        .Name = "ProductClassCode"
        .ColumnName = "PRODUCT_CLASS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.ProductClassCode)
        .Caption = "Product Class"
        .Description = "This code property displays the Product Class code."
        .AccessModifier = Enumerations.AccessModifiers.Full
        ' Here the value is passed with True and names a field ("subsystem") rather than a fixed
        ' code. ORG_ID and ORG_UNIT_ID below are passed the same way, while every literal code
        ' value uses False.
        .Parameters.Add(New Core.CodeParameter("subsystem", "subsystem", True))
        .Parameters.Add(New Core.CodeParameter("Type", "PRODUCT_CLASS", False))
      End With
      schema.PropertyInfoList.Add(codeProp)

      codeProp = New Core.CodePropertyInfo
      With codeProp
        .Name = "OrderMethodCode"
        .ColumnName = "ORDER_METHOD_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppCode)
        .Caption = "Order Method"
        .Description = "This code property displays the Order Method Code."
        .AccessModifier = Enumerations.AccessModifiers.Full
        .Parameters.Add(New Core.CodeParameter("Subsystem", "ORD", False))
        .Parameters.Add(New Core.CodeParameter("Type", "ORDER_METHOD", False))
      End With
      schema.PropertyInfoList.Add(codeProp)

      codeProp = New Core.CodePropertyInfo
      With codeProp
        .Name = "MemberOrganizationUnitId"
        .ColumnName = "MEMBER_ORG_UNIT_ID"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.OrganizationUnitLookup)
        .Caption = "Member Org Unit"
        .Description = "This code property displays the Member Org Unit ID."
        .AccessModifier = Enumerations.AccessModifiers.Full
        ' Both lookup parameters are passed with True and name the ORG_ID and ORG_UNIT_ID columns
        ' instead of literal codes.
        .Parameters.Add(New Core.CodeParameter("ORG_ID", "ORG_ID", True))
        .Parameters.Add(New Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
      End With
      schema.PropertyInfoList.Add(codeProp)

      codeProp = New Core.CodePropertyInfo
      With codeProp
        .Name = "RateStructure"
        .ColumnName = "RATE_STRUCTURE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        ' Rate Structure is the only code property declared with no lookup parameters.
        .Type = GetType(Core.RateStructureList)
        .Caption = "Rate Structure"
        .Description = "This code property displays the Rate Structure."
        .AccessModifier = Enumerations.AccessModifiers.Full
      End With
      schema.PropertyInfoList.Add(codeProp)

      codeProp = New Core.CodePropertyInfo
      With codeProp
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppSubsystem)
        .Caption = "Subsystem"
        .Description = "This code property displays the Subsystem."
        .AccessModifier = Enumerations.AccessModifiers.Full
        ' The subsystem lookup is limited by the literal "Y" for product_flag.
        .Parameters.Add(New Core.CodeParameter("product_flag", "Y", False))
      End With
      schema.PropertyInfoList.Add(codeProp)

      codeProp = New Core.CodePropertyInfo
      With codeProp
        .Name = "DiscountCategoryCode"
        .ColumnName = "DISCOUNT_CATEGORY_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppCode)
        .Caption = "Discount Category"
        .Description = "This code property displays the Discount Category Code."
        .AccessModifier = Enumerations.AccessModifiers.Full
        .Parameters.Add(New Core.CodeParameter("Type", "DISCOUNT_CATEGORY", False))
        .Parameters.Add(New Core.CodeParameter("Subsystem", "ORD", False))
      End With
      schema.PropertyInfoList.Add(codeProp)

      codeProp = New Core.CodePropertyInfo
      With codeProp
        .Name = "CustomerClassCode"
        .ColumnName = "CUSTOMER_CLASS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppCode)
        .Caption = "Customer Class"
        .Description = "This code property displays the Customer Class Code."
        .AccessModifier = Enumerations.AccessModifiers.Full
        .Parameters.Add(New Core.CodeParameter("Subsystem", "CUS", False))
        .Parameters.Add(New Core.CodeParameter("Type", "CUSTOMER_CLASS", False))
      End With
      schema.PropertyInfoList.Add(codeProp)

      codeProp = New Core.CodePropertyInfo
      With codeProp
        .Name = "CustomerStatusCode"
        .ColumnName = "CUSTOMER_STATUS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppCode)
        .Caption = "Customer Status"
        .Description = "This code property displays the Customer Status code."
        .AccessModifier = Enumerations.AccessModifiers.Full
        .Parameters.Add(New Core.CodeParameter("Subsystem", "CUS", False))
        .Parameters.Add(New Core.CodeParameter("TYPE", "CUSTOMER_STATUS", False))
      End With
      schema.PropertyInfoList.Add(codeProp)

      codeProp = New Core.CodePropertyInfo
      With codeProp
        .Name = "PurchasingGroupBillShipCode"
        .ColumnName = "PURCHASING_GROUP_BILL_SHIP_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppCode)
        .Caption = "Earned By"
        .Description = "This code property displays value of PurchasingGroupBillShipCode"
        .AccessModifier = Enumerations.AccessModifiers.Full
        .Parameters.Add(New Core.CodeParameter("Type", "BILL_SHIP", False))
        .Parameters.Add(New Core.CodeParameter("Subsystem", "ORD", False))
      End With
      schema.PropertyInfoList.Add(codeProp)

      '--------------------------------------------------------------------------------------------------------------------------------------
      ' Define Lists

      listProp = New Core.ListPropertyInfo
      With listProp
        .Name = "Details"
        .Type = GetType(API.ProductInfo.IProductDiscountDetails)
        .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
        .Caption = "Product Discount Details"
        .Description = "This list property displays the product's discount details."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProductDiscountDetails)
        .Relationship.MinOccurs = 0
        ' MinOccurs and MaxOccurs are both 0 here and for Orders, unlike the customer and member
        ' product links, which allow at most one.
        .Relationship.MaxOccurs = 0
        ' Details share all three key fields with the discount, and each must not be empty for
        ' values to propagate. This is the only list declared as Aggregation; the others are
        ' Association.
        .Relationship.Add(New Core.RelationshipPair("ProductDiscountId", "ProductDiscountId", True, Enumerations.ValuePropogationFlags.MustNotBeEmpty))
        .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.MustNotBeEmpty))
        .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.MustNotBeEmpty))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.Full
      End With
      schema.PropertyInfoList.Add(listProp)

      listProp = New Core.ListPropertyInfo
      With listProp
        .Name = "DiscountCustomer"
        .Type = GetType(API.CustomerInfo.ICustomer)
        .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
        .Caption = "Discount Customer"
        .Description = "This list property displays the customer who the discount applies to."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        ' MaxOccurs 1 allows at most one customer, keyed by MasterCustomerId plus SubCustomerId.
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.MustNotBeEmpty))
        .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.MustNotBeEmpty))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
        .AccessModifier = Enumerations.AccessModifiers.Full
      End With
      schema.PropertyInfoList.Add(listProp)

      listProp = New Core.ListPropertyInfo
      With listProp
        .Name = "Orders"
        .Type = GetType(API.OrderInfo.IOrderDetails)
        .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
        .Caption = "Orders"
        .Description = "This list property displays any orders."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Orders are linked on ProductDiscountId alone, without organization or org unit. The
        ' propagation flag is None rather than MustNotBeEmpty.
        .Relationship.Add(New Core.RelationshipPair("ProductDiscountId", "ProductDiscountId", True, Enumerations.ValuePropogationFlags.None))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
        .AccessModifier = Enumerations.AccessModifiers.Full
      End With
      schema.PropertyInfoList.Add(listProp)

      listProp = New Core.ListPropertyInfo
      With listProp
        .Name = "MemberProductInfo"
        .Type = GetType(API.ProductInfo.IProduct)
        .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
        .Caption = "MemberProductInfo"
        .Description = "This list poperty displays information about the product."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' The member fields map onto differently named product fields. MemberParentProduct maps to
        ' ParentProduct, MemberProductCode to ProductCode and MemberOrganizationUnitId to
        ' OrganizationUnitId.
        .Relationship.Add(New Core.RelationshipPair("MemberParentProduct", "ParentProduct", True, Enumerations.ValuePropogationFlags.MustNotBeEmpty))
        .Relationship.Add(New Core.RelationshipPair("MemberProductCode", "ProductCode", True, Enumerations.ValuePropogationFlags.MustNotBeEmpty))
        .Relationship.Add(New Core.RelationshipPair("MemberOrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.MustNotBeEmpty))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
        .AccessModifier = Enumerations.AccessModifiers.Full
      End With
      schema.PropertyInfoList.Add(listProp)

      booleanProp = New Core.BooleanValuePropertyInfo
      With booleanProp
        ' Transient fields have no ColumnName and so map to no table column. This one is Internal
        ' and defaults to False.
        .Name = "IsSubsystemValid"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Is Subsystem Valid"
        .Description = "This transient property validates whether the subsystem entered by the user is valid."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Internal
        .DefaultValue = False
      End With
      schema.PropertyInfoList.Add(booleanProp)

      booleanProp = New Core.BooleanValuePropertyInfo
      With booleanProp
        ' Unlike IsSubsystemValid, this transient flag declares no DefaultValue.
        .Name = "IsMemberProductValid"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Is Member Product Valid"
        .Description = "This transient property is true if the product is valid."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Internal
      End With
      schema.PropertyInfoList.Add(booleanProp)

      stringProp = New Core.StringValuePropertyInfo
      With stringProp
        ' Transient as well, with no ColumnName, but with Full access unlike the two validity
        ' flags.
        .Name = "MemberProductDescription"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
        .Caption = "Description"
        .Description = "This transient property displays the products description."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Full
      End With
      schema.PropertyInfoList.Add(stringProp)

      ' The schema is registered only after all properties and lists are added. Properties added
      ' to it after this line are not part of the registered definition unless the base copies it
      ' later.
      Schemas.Add(schema)

    End Sub

#End Region

    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' this is here to work around a bug in .net... it cannot get property descriptors on an interface
      Dim type = App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductDiscount))
      ' FlattenHierarchy with Static and Public also finds a shared PropertyDescriptors declared
      ' on a base class of the item type. A non-public or instance method is never found and leads
      ' to the TypeDescriptor fallback.
      Dim method = type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
      If method Is Nothing Then
        ' Without such a method, descriptors come from TypeDescriptor on the concrete type, not on
        ' the interface.
        Return System.ComponentModel.TypeDescriptor.GetProperties(type)
      Else
        ' Invoke receives Nothing as the target because the method is Shared. It receives Nothing
        ' as the arguments because the method found is expected to take none.
        Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function
  End Class

End Namespace
