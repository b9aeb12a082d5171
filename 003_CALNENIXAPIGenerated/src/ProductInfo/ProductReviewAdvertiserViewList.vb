' Holds read-only rows from the database view PRODUCT_REVIEW_ADVERTISER_VW, one per advertiser
' order line of a product review. InitializeClass resolves the concrete list and item types from
' their interfaces through the global application object. InitializeSchema then builds one schema
' that describes each view column as property metadata. Fill narrows the rows to one order line
' and advertising product and hands loading to the base collection. The typed Item, Add, AddNew,
' CreateNew and Remove members only cast to and from the base collection's IBusinessObject
' members. PropertyDescriptors gives data binding the item type's properties.
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace ProductInfo

''' <summary>
''' A collection of Product Review Advertiser View objects
''' </summary>
'''
<Serializable>
<System.ComponentModel.Bindable(True)>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Description("A collection of Product Review Advertiser View objects")>
Public Class ProductReviewAdvertiserViewList
  Inherits BusinessObjectCollection
  Implements IProductReviewAdvertiserViewList

#Region "Constructors"

  ''' <summary>
  ''' Parameterless constructor. All setup is left to the base collection.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Builds a collection scoped to an organization and organization unit. Both identifiers go
  ''' unchanged to the base constructor.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Builds a named collection that belongs to a parent business object. Both arguments go
  ''' unchanged to the base constructor.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor that goes with the Serializable attribute. The serialized state
  ''' and context are handed to the base class to restore.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region "Initialize"

  ''' <summary>
  ''' Records which interfaces this list and its items expose, and which concrete types implement
  ''' them. InitializeSchema depends on _ListInterface being set here.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' The default name is assigned only when Name is empty, so a name that is already set is kept.
    If Me.Name.Length = 0 Then Me.Name = "ProductReviewAdvertiserViewList"
    CALNENIXNamespace = NamespaceEnum.ProductInfo
    _ListInterface = GetType(IProductReviewAdvertiserViewList)
    ' The concrete list type is looked up from the interface at run time rather than named
    ' directly, so the application object decides which implementation is used.
    _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

    _ItemInterface = GetType(IProductReviewAdvertiserView)
    ' The item type is resolved the same way; PropertyDescriptors below repeats this lookup for
    ' the item interface.
    _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
  End Sub

  ''' <summary>
  ''' Describes each column of the view as a property: its name, column, type, limits and access.
  ''' The finished schema is added to Schemas.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim objSchema As ISchema

    objSchema = New Schema
    ' The schema takes the list interface's full name, so _ListInterface must already be set by
    ' InitializeClass, or this line fails.
    objSchema.Name = _ListInterface.FullName
    objSchema.ItemCaption = "Product Review Advertiser View"
    objSchema.TableName = "PRODUCT_REVIEW_ADVERTISER_VW"
    ' The source is marked as a view, and every property below is declared ReadOnly to match.
    objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

    Dim objPropertyInfo As IPropertyInfo

    ' ProductId is a required Long from 0 to 999,999,999,999, which allows up to 12 digits.
    objPropertyInfo = New LongValuePropertyInfo
    With CType(objPropertyInfo, LongValuePropertyInfo)
      .Name = "ProductId"
      .ColumnName = "PRODUCT_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Product Id"
      .Description = "This value property displays the product ID."
      .IsValueType = True
      .IsRequired = True
      .MinValue = 0L
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "NUMERIC_ID"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    objPropertyInfo = New StringValuePropertyInfo
    With CType(objPropertyInfo, StringValuePropertyInfo)
      .Name = "ProductCode"
      .ColumnName = "PRODUCT_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Product Code"
      .Description = "This value property displays the product code."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 24
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "PRODUCT_CODE"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    objPropertyInfo = New StringValuePropertyInfo
    With CType(objPropertyInfo, StringValuePropertyInfo)
      .Name = "ShortName"
      .ColumnName = "SHORT_NAME"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Short Name"
      .Description = "This value property displays the product's short name."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 500
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' MasterProductFlag is the only Boolean column. It is not marked required and defaults to
    ' True.
    objPropertyInfo = New BooleanValuePropertyInfo
    With CType(objPropertyInfo, BooleanValuePropertyInfo)
      .Name = "MasterProductFlag"
      .ColumnName = "MASTER_PRODUCT_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Master Product Flag"
      .Description = "This value property allows for the setting of the Master Product flag."
      .IsValueType = True
      .DefaultValue = True
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "YES_NO"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' OrderNumber is key position 1. Together with OrderLineNumber (2) and AdvertisingProductId
    ' (3), it forms the three-part key that the Fill overload filters on.
    objPropertyInfo = New StringValuePropertyInfo
    With CType(objPropertyInfo, StringValuePropertyInfo)
      .Name = "OrderNumber"
      .ColumnName = "ORDER_NO"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Order Number"
      .Description = "This value property displays the order number."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 1
      .MaxLength = 10
      ' Order numbers are declared left-padded with '0' up to the 10-character maximum, with
      ' PaddingPrefix "1". InvoiceNumber and MasterCustomerId use the same padding settings but an
      ' empty prefix.
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = "1"
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "ORDER_NO"
      .IsAvailableforAdvancedSearch = True
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' OrderLineNumber is a Decimal limited to 0 through 999 and is key position 2.
    objPropertyInfo = New DecimalValuePropertyInfo
    With CType(objPropertyInfo, DecimalValuePropertyInfo)
      .Name = "OrderLineNumber"
      .ColumnName = "ORDER_LINE_NO"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Order Line Number"
      .Description = "This value property displays the order line number."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 2
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "numeric"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    objPropertyInfo = New DateValuePropertyInfo
    With CType(objPropertyInfo, DateValuePropertyInfo)
      .Name = "OrderDate"
      .ColumnName = "ORDER_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Order Date"
      .Description = "This value property displays the order date."
      .IsValueType = True
      .IsRequired = True
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "datetime"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' OrderNoLineNumber is an optional varchar with an 8000-character limit, and it is offered for
    ' advanced search.
    objPropertyInfo = New StringValuePropertyInfo
    With CType(objPropertyInfo, StringValuePropertyInfo)
      .Name = "OrderNoLineNumber"
      .ColumnName = "ORDER_NO_LINE_NO"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Order No Line Number"
      .Description = "This value property dispays the Order No Line Number."
      .IsValueType = True
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "varchar"
      .IsAvailableforAdvancedSearch = True
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    objPropertyInfo = New StringValuePropertyInfo
    With CType(objPropertyInfo, StringValuePropertyInfo)
      .Name = "InvoiceNumber"
      .ColumnName = "INVOICE_NO"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Invoice Number"
      .Description = "This value property displays the invoice number."
      .IsValueType = True
      .MaxLength = 10
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "INVOICE_NO"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' OrderQuantity is a Long because its maximum of 9,999,999,999 is larger than an Integer can
    ' hold. It defaults to 0.
    objPropertyInfo = New LongValuePropertyInfo
    With CType(objPropertyInfo, LongValuePropertyInfo)
      .Name = "OrderQuantity"
      .ColumnName = "ORDER_QTY"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Order Quantity"
      .Description = "This value property displays the order quantity."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 9999999999
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "QUANTITY"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' BaseTotalAmount allows 0 up to 9,999,999,999,999.99, which is 13 integer digits and 2
    ' decimal places, and it defaults to 0.
    objPropertyInfo = New DecimalValuePropertyInfo
    With CType(objPropertyInfo, DecimalValuePropertyInfo)
      .Name = "BaseTotalAmount"
      .ColumnName = "BASE_TOTAL_AMOUNT"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Base Total Amount"
      .Description = "This value property displays the base total amount."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 9999999999999.99D
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "AMOUNT"
      .IsAvailableforAdvancedSearch = True
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    objPropertyInfo = New StringValuePropertyInfo
    With CType(objPropertyInfo, StringValuePropertyInfo)
      .Name = "MasterCustomerId"
      .ColumnName = "MASTER_CUSTOMER_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Master Customer Id"
      .Description = "This value property displays the Master Customer ID."
      .IsValueType = True
      .IsRequired = True
      ' The length limit is read from the application's runtime parameters when the schema is
      ' built, so it follows configuration rather than a fixed number.
      .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
      ' Customer IDs are declared as alphanumeric-only for capitalization, and as left-padded with
      ' '0' to that configured length with no prefix.
      .Capitalization = CapitalizationRuleEnum.AlphaNumericOnly
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "CUSTOMER_ID"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' SubCustomerId is a required Integer from 0 to 999.
    objPropertyInfo = New IntegerValuePropertyInfo
    With CType(objPropertyInfo, IntegerValuePropertyInfo)
      .Name = "SubCustomerId"
      .ColumnName = "SUB_CUSTOMER_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Sub Customer Id"
      .Description = "This value property displays the Sub Customer ID."
      .IsValueType = True
      .IsRequired = True
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "SUB_SEQUENCE"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' LastFirstName is optional and limited to 80 characters. LabelName below is required and uses
    ' the 8000-character varchar limit.
    objPropertyInfo = New StringValuePropertyInfo
    With CType(objPropertyInfo, StringValuePropertyInfo)
      .Name = "LastFirstName"
      .ColumnName = "LAST_FIRST_NAME"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Last First Name"
      .Description = "This value property displays the customer's last and first name."
      .IsValueType = True
      .MaxLength = 80
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "FULL_NAME"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    objPropertyInfo = New StringValuePropertyInfo
    With CType(objPropertyInfo, StringValuePropertyInfo)
      .Name = "LabelName"
      .ColumnName = "LABEL_NAME"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Label Name"
      .Description = "This value property displays the customer's label name."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "varchar"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' TotalPaid and Balance share the AMOUNT range of 0 to 9,999,999,999,999.99. Unlike
    ' BaseTotalAmount, neither one is required or given a default.
    objPropertyInfo = New DecimalValuePropertyInfo
    With CType(objPropertyInfo, DecimalValuePropertyInfo)
      .Name = "TotalPaid"
      .ColumnName = "TOTAL_PAID"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Total Paid"
      .Description = "This value property displays the total amount that has been paid for the product."
      .IsValueType = True
      .MinValue = 0
      .MaxValue = 9999999999999.99D
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "AMOUNT"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    objPropertyInfo = New DecimalValuePropertyInfo
    With CType(objPropertyInfo, DecimalValuePropertyInfo)
      .Name = "Balance"
      .ColumnName = "BALANCE"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Balance"
      .Description = "This value property displays the remaining balance."
      .IsValueType = True
      .MinValue = 0
      .MaxValue = 9999999999999.99D
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "AMOUNT"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' AdvertisingProductId completes the key at position 3 and has the same 12-digit Long range as
    ' ProductId.
    objPropertyInfo = New LongValuePropertyInfo
    With CType(objPropertyInfo, LongValuePropertyInfo)
      .Name = "AdvertisingProductId"
      .ColumnName = "ADV_PRODUCT_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Advertising Product Id"
      .Description = "This value property displays the advertising product ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 3
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "NUMERIC_ID"
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' MediaCode and SearchName are varchar columns offered for advanced search. MediaCode is
    ' required and limited to 8000 characters; SearchName is optional and limited to 80.
    objPropertyInfo = New StringValuePropertyInfo
    With CType(objPropertyInfo, StringValuePropertyInfo)
      .Name = "MediaCode"
      .ColumnName = "MEDIA_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "MediaCode"
      .Description = "This value property displays the Media Code associated with the product."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "varchar"
      .IsAvailableforAdvancedSearch = True
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    objPropertyInfo = New StringValuePropertyInfo
    With CType(objPropertyInfo, StringValuePropertyInfo)
      .Name = "SearchName"
      .ColumnName = "SEARCH_NAME"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Standard
      .Caption = "Search Name"
      .Description = "This value property displays SearchName of Advertiser"
      .IsValueType = True
      .MaxLength = 80
      .AccessModifier = AccessModifiers.ReadOnly
      .TypeRef = "varchar"
      .IsAvailableforAdvancedSearch = True
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' LineStatusCode is a code property typed as AppCode instead of a plain value.
    objPropertyInfo = New CodePropertyInfo
    With CType(objPropertyInfo, CodePropertyInfo)
      .Name = "LineStatusCode"
      .ColumnName = "LINE_STATUS_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Line Status Code"
      .Description = "This code property displays the Line Status code."
      .IsRequired = True
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = AccessModifiers.ReadOnly
      ' The Type and Subsystem parameters, LINE_STATUS and ADV, pick which set of codes the line
      ' status is drawn from.
      .Parameters.Add(New CodeParameter("Type", "LINE_STATUS", False))
      .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
    End With
    CType(objSchema, IPropertyInfoList).Add(objPropertyInfo)

    ' The schema is registered only after all of its properties have been added.
    Schemas.Add(objSchema)
  End Sub

#End Region

#Region "Item"

  ''' <summary>
  ''' Typed indexer. An index outside 0 to Count - 1 returns Nothing instead of throwing; for
  ''' example, with three items, index 3 or -1 gives Nothing.
  ''' </summary>
  Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IProductReviewAdvertiserView Implements IProductReviewAdvertiserViewList.Item
    Get
      If nIndex >= 0 And nIndex < Items.Count Then
        Return DirectCast(MyBase.Item(nIndex), IProductReviewAdvertiserView)
      End If
      Return Nothing
    End Get
  End Property

#End Region

#Region "Collection"

  ''' <summary>
  ''' Loads the rows for one order line and advertising product. Resetting the filter first drops
  ''' any earlier conditions, so only these three key values apply. Each value is passed as a
  ''' string, so an OrderLineNumber of 2D becomes "2" and an AdvertisingProductId of 15 becomes
  ''' "15". The base Fill then runs with this filter.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal OrderNumber As String,
                                         ByVal OrderLineNumber As Decimal,
                                         ByVal AdvertisingProductId As Long)
    Me.Filter.Reset()
    Me.Filter.Add("OrderNumber", OrderNumber)
    Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
    Me.Filter.Add("AdvertisingProductId", CStr(AdvertisingProductId))
    Me.Fill()
  End Sub

  ''' <summary>
  ''' Adds an existing item through the base collection. The return value is Count - 1, which is the
  ''' new item's index when the base Add appends at the end.
  ''' </summary>
  Public Function Add(ByVal Item As IProductReviewAdvertiserView) As Integer Implements IProductReviewAdvertiserViewList.Add
    MyBase.Add(CType(Item, IBusinessObject))
    Return Me.Count - 1
  End Function

  ''' <summary>
  ''' Typed wrapper around the base AddNew. The cast fails if the base returns an object that does
  ''' not implement IProductReviewAdvertiserView.
  ''' </summary>
  Public Function AddNew() As IProductReviewAdvertiserView Implements IProductReviewAdvertiserViewList.AddNew
    Return CType(MyBase.AddNew(), IProductReviewAdvertiserView)
  End Function

  ''' <summary>
  ''' Makes an item through BaseCreateNew and sets IsNewObjectFlag to True before returning it.
  ''' Nothing in this method adds the item to the list, unlike AddNew.
  ''' </summary>
  Public Overloads Function CreateNew() As IProductReviewAdvertiserView Implements IProductReviewAdvertiserViewList.CreateNew
    Dim Item As IBusinessObject = MyBase.BaseCreateNew()
    Item.IsNewObjectFlag = True
    Return CType(Item, IProductReviewAdvertiserView)
  End Function

  ''' <summary>
  ''' Typed wrapper that removes the item through the base collection's Remove.
  ''' </summary>
  Public Sub Remove(ByVal Item As IProductReviewAdvertiserView) Implements IProductReviewAdvertiserViewList.Remove
    MyBase.Remove(CType(Item, IBusinessObject))
  End Sub

#End Region

#Region "PropertyDescriptors"
  ''' <summary>
  ''' Shared, so binding code can get the item properties without an instance. It resolves the
  ''' concrete item type and looks for a public static PropertyDescriptors method, including
  ''' inherited ones because of FlattenHierarchy. If one is found, it is invoked with no instance
  ''' and no arguments. Otherwise the properties come from TypeDescriptor.GetProperties on that
  ''' type.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim Type As Type
    Dim Method As MethodInfo

    Type = [Global].App.GetAPITypeForInterface(GetType(IProductReviewAdvertiserView))
    Method = Type.GetMethod("PropertyDescriptors",
      BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
    If Method Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
    Else
      Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function
#End Region

End Class

End Namespace
