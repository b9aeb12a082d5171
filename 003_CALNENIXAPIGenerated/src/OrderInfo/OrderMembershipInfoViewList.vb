' Provides a bindable, serializable collection of order membership rows read from the database
' view ORD_MEMBERSHIP_INFO_VW, with every mapped property read-only. InitializeClass resolves the
' concrete list and item types from their interfaces through App, and InitializeSchema then builds
' the column map from the list interface name that InitializeClass stored. The four-argument Fill
' clears the inherited Filter, adds the four schema key properties as criteria and hands off to
' the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members wrap base collection
' calls and cast to IOrderMembershipInfoView, and the shared PropertyDescriptors exposes the item
' type's properties for data binding.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace OrderInfo
''' <summary>
''' Serializable lets instances go through .NET serialization together with the serialization
''' constructor below, while Description, ListBindable and Bindable are the System.ComponentModel
''' attributes that designers and data-binding code read to describe and bind the list.
''' </summary>
<Serializable()> _
<Description("A collection of Order Membership Info View objects")> _
<ListBindable(True), Bindable(True)> _
Public Class OrderMembershipInfoViewList
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList

#Region " Constructor(s) "

  ''' <summary>
  ''' Parameterless constructor that adds no setup of its own; it is what reflection-based creation
  ''' and designers rely on when they need a no-argument constructor.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Creates the list within an organization and organization unit; both strings go unchanged to
  ''' the base constructor, which decides how they scope the data.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Creates the list as a named member of a parent business object; the Name passed here is kept
  ''' by InitializeClass, which only falls back to the class name when Name is empty.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Serialization constructor that deserialization calls for types carrying serialized state;
  ''' removing it would break rebuilding a serialized list.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

  '*************************************
  'Class Initialization
  '*************************************


  Protected Overrides Sub InitializeClass()
    ' Only an empty Name is replaced with the default, so a name given through the (Name,
    ' ParentObject) constructor survives initialization.
    If Name.Length = 0 Then Name = "OrderMembershipInfoViewList"
    ' Tags the collection with the OrderInfo namespace value from the Enumerations namespace,
    ' matching the CALNENIX.API.OrderInfo interfaces this list implements.
    CALNENIXNamespace = NamespaceEnum.OrderInfo
    ' _ListInterface has to be set before InitializeSchema runs, because that method reads
    ' _ListInterface.FullName to name the schema; with it unset the schema name could not be
    ' built.
    _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList)
    ' Maps the list interface to the concrete API type registered for it, so code working from
    ' _ListType gets the runtime implementation and not the interface.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    ' The item interface and its resolved concrete _ItemType describe the element type; the Item,
    ' AddNew and CreateNew casts below assume elements implement this same interface.
    _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoView)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

#Region " Collection Property(ies) "

  ''' <summary>
  ''' Typed default indexer. An index outside the range returns Nothing and does not throw. With 3
  ''' items, indexes 0 to 2 return elements, while -1 or 3 return Nothing, so callers must check for
  ''' Nothing.
  ''' </summary>
  Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderMembershipInfoView Implements CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList.Item
    Get
      ' Both bounds are tested: a negative index fails the first test and an index at or past
      ' Count fails the second, so Items is only read with a valid position.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return CType(Items(nIndex), CALNENIX.API.OrderInfo.IOrderMembershipInfoView)
      Else
        Return Nothing
      End If
    End Get
  End Property

#End Region

#Region " Fill Method(s) "

  ''' <summary>
  ''' Loads the rows for one order line shipped to one customer. The four arguments are exactly the
  ''' four schema properties that carry KeyPosition 1 to 4, so a call selects by the full key.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal ShipMasterCustomerId As String, ByVal ShipSubCustomerId As Integer) Implements CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList.Fill
    ' Clears any criteria left from an earlier Fill or a caller's own setup; without the reset,
    ' conditions would pile up across calls and the query would narrow unexpectedly.
    Filter.Reset()
    Filter.Add("ShipMasterCustomerId", ShipMasterCustomerId)
    ' The filter takes strings, so numeric arguments are converted with CStr; for example
    ' ShipSubCustomerId 0 becomes "0" and OrderLineNumber 2D becomes "2".
    Filter.Add("ShipSubCustomerId", CStr(ShipSubCustomerId))
    Filter.Add("OrderNumber", OrderNumber)
    Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
    ' Calls the inherited parameterless Fill, which runs with the Filter built just above; the
    ' order matters, since calling it before the Add lines would ignore these criteria.
    Fill()
  End Sub

#End Region

#Region " Add, CreateNew and Remove Methods "

  ''' <summary>
  ''' Returns the new item's index, worked out as Count - 1 after the base Add. For a list of 4
  ''' items the Add raises Count to 5 and returns 4, which holds as long as the base Add appends at
  ''' the end.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As [CALNENIX].API.OrderInfo.IOrderMembershipInfoView) As Integer Implements CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList.Add
    MyBase.Add(Item)
    Return Count - 1
  End Function

  ''' <summary>
  ''' Strongly typed wrapper over the base AddNew; the base result is cast to
  ''' IOrderMembershipInfoView, so it relies on the base creating an instance of the resolved
  ''' _ItemType.
  ''' </summary>
  Public Overloads Function AddNew() As [CALNENIX].API.OrderInfo.IOrderMembershipInfoView Implements CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList.AddNew
    Return CType(MyBase.AddNew(), CALNENIX.API.OrderInfo.IOrderMembershipInfoView)
  End Function

   ''' <summary>
   ''' Builds a new element through BaseCreateNew and marks it as new before returning it typed; the
   ''' code here does not add it to this collection.
   ''' </summary>
   Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderMembershipInfoView Implements CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList.CreateNew
       Dim oBusObj As IBusinessObject = MyBase.BaseCreateNew()
       ' IsNewObjectFlag is set on the IBusinessObject reference before the cast, so the caller
       ' receives an object already flagged as new.
       oBusObj.IsNewObjectFlag = True
       Return CType(oBusObj, CALNENIX.API.OrderInfo.IOrderMembershipInfoView)
   End Function


  ''' <summary>
  ''' Typed pass-through to the base Remove, kept so callers bound to the interface can remove an
  ''' IOrderMembershipInfoView without casting.
  ''' </summary>
  Public Overloads Sub Remove(ByVal Item As [CALNENIX].API.OrderInfo.IOrderMembershipInfoView) Implements CALNENIX.API.OrderInfo.IOrderMembershipInfoViewList.Remove
    MyBase.Remove(Item)
  End Sub


#End Region

#Region " InitSchema Method "

  ''' <summary>
  ''' Builds the single schema that maps view columns to item properties and registers it in Schemas
  ''' at the end. Each block fills in a property info of the matching value type, giving the
  ''' database column, .NET type, caption, limits and formatting rules.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    'start a new collection schema
    Dim schema As ISchema = New Schema
    ' Naming the schema after the list interface's full name depends on InitializeClass having set
    ' _ListInterface first.
    schema.Name = _ListInterface.FullName
    schema.ItemCaption = "Order Membership Info View"
    schema.TableName = "ORD_MEMBERSHIP_INFO_VW"
    ' Declaring the source as a view matches the read-only access given to every property added
    ' below.
    schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

#Region " Property Schema "

    ' Association and Membership use the same mixed-case text for Name and ColumnName and allow up
    ' to 8000 characters, the usual upper bound for a varchar column.
    Dim Association_PropertyInfo As New StringValuePropertyInfo()
    With Association_PropertyInfo
      .Name = "Association"
      .ColumnName = "Association"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Association"
      .Description = "This value property displays the association."
      .IsValueType = True
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "varchar"
      schema.Add(Association_PropertyInfo)
    End With

    Dim Membership_PropertyInfo As New StringValuePropertyInfo()
    With Membership_PropertyInfo
      .Name = "Membership"
      .ColumnName = "Membership"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Membership"
      .Description = "This value property displays the membership."
      .IsValueType = True
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "varchar"
      schema.Add(Membership_PropertyInfo)
    End With

    ' Date properties use DateValuePropertyInfo with TypeRef "datetime" and give no length or
    ' range limits; InitialBeginDate, CycleBeginDate, CycleEndDate and GraceDate follow the same
    ' pattern.
    Dim InitialBeginDate As New DateValuePropertyInfo()
    With InitialBeginDate
      .Name = "InitialBeginDate"
      .ColumnName = "INITIAL_BEGIN_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Initial Begin Date"
      .Description = "This value property displays the initial begin date."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "datetime"
      schema.Add(InitialBeginDate)
    End With

    Dim CycleBeginPropertyInfo As New DateValuePropertyInfo()
    With CycleBeginPropertyInfo
      .Name = "CycleBeginDate"
      .ColumnName = "CYCLE_BEGIN_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Begin Date"
      .Description = "This value property displays the cycle begin date."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "datetime"
      schema.Add(CycleBeginPropertyInfo)
    End With

    Dim CycleEndPropertyInfo As New DateValuePropertyInfo()
    With CycleEndPropertyInfo
      .Name = "CycleEndDate"
      .ColumnName = "CYCLE_END_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "End Date"
      .Description = "This value property displays the cycle end date."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "datetime"
      schema.Add(CycleEndPropertyInfo)
    End With

    Dim GraceDatePropertyInfo As New DateValuePropertyInfo()
    With GraceDatePropertyInfo
      .Name = "GraceDate"
      .ColumnName = "GRACE_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Grace Date"
      .Description = "This value property displays the 'Grace' date."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "datetime"
      schema.Add(GraceDatePropertyInfo)
    End With

    ' KeyPosition 3 of the four-part key used by Fill. MaxLength is not fixed here but read at
    ' runtime from the application's CustomerIDLength parameter, and the value is configured as
    ' upper case and left-padded with '0' with an empty padding prefix.
    Dim ShipMasterCustomerIdPropertyInfo As New StringValuePropertyInfo
    With ShipMasterCustomerIdPropertyInfo
      .Name = "ShipMasterCustomerId"
      .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Ship-To ID"
      .Description = "This value property displays the ship-to customer ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 3
      .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "CUSTOMER_ID"
      schema.Add(ShipMasterCustomerIdPropertyInfo)
    End With

    ' KeyPosition 4 of the key. It accepts -999 to 999, a wider range than CorporateSubCustomerID
    ' further down, which starts at 0.
    Dim ShipSubCustomerIdPropertyInfo As New IntegerValuePropertyInfo
    With ShipSubCustomerIdPropertyInfo
      .Name = "ShipSubCustomerId"
      .ColumnName = "SHIP_SUB_CUSTOMER_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Sub ID"
      .Description = "This value property displays the ship-to subcustomer ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 4
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "SUB_SEQUENCE"
      schema.Add(ShipSubCustomerIdPropertyInfo)
    End With

    ' OrganizationId and OrganizationUnitId are required, upper-cased and limited to 8 characters,
    ' and both use TypeRef "ORG".
    Dim OrganizationId_PropertyInfo As New StringValuePropertyInfo()
    With OrganizationId_PropertyInfo
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Organization"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "ORG"
      schema.Add(OrganizationId_PropertyInfo)
    End With

    Dim OrganizationUnitId_PropertyInfo As New StringValuePropertyInfo()
    With OrganizationUnitId_PropertyInfo
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Org Unit"
      .Description = "This value property displays the Org Unit ID."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "ORG"
      schema.Add(OrganizationUnitId_PropertyInfo)
    End With

    ' KeyPosition 1, the first part of the key. Up to 10 characters, configured for left padding
    ' with '0' and a PaddingPrefix of "1"; OriginalOrderNumber below uses the same settings.
    Dim OrderNumberPropertyInfo As New StringValuePropertyInfo()
    With OrderNumberPropertyInfo
      .Name = "OrderNumber"
      .ColumnName = "ORDER_NO"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Order Number"
      .Description = "This value property displays the order number."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 1
      .MaxLength = 10
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = "1"
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "ORDER_NO"
      schema.Add(OrderNumberPropertyInfo)
    End With

    ' KeyPosition 2. The line number is a Decimal bounded to -999 to 999, and Fill passes it to
    ' the filter as text through CStr.
    Dim OrderLineNumberPropertyInfo As New DecimalValuePropertyInfo()
    With OrderLineNumberPropertyInfo
      .Name = "OrderLineNumber"
      .ColumnName = "ORDER_LINE_NO"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Line"
      .Description = "This value property displays the order line number."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 2
      .MinValue = -999D
      .MaxValue = 999D
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "numeric"
      schema.Add(OrderLineNumberPropertyInfo)
    End With

    ' The product id is a Long bounded to plus or minus 999999999999, twelve nines, well inside
    ' the Long range.
    Dim ProductIdPropertyInfo As New LongValuePropertyInfo()
    With ProductIdPropertyInfo
      .Name = "ProductId"
      .ColumnName = "PRODUCT_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Product ID"
      .Description = "This value property displays the product ID."
      .IsValueType = True
      .IsRequired = True
      .MinValue = -999999999999L
      .MaxValue = 999999999999L
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "NUMERIC_ID"
      schema.Add(ProductIdPropertyInfo)
    End With

    Dim ProductCodePropertyInfo As New StringValuePropertyInfo()
    With ProductCodePropertyInfo
      .Name = "ProductCode"
      .ColumnName = "PRODUCT_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Product Code"
      .Description = "This value property displays the product code."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 24
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "PRODUCT_CODE"
      schema.Add(ProductCodePropertyInfo)
    End With

    ' ParentProduct shares ProductCode's 24-character limit and its "PRODUCT_CODE" TypeRef.
    Dim ParentProduct_PropertyInfo As New StringValuePropertyInfo()
    With ParentProduct_PropertyInfo
      .Name = "ParentProduct"
      .ColumnName = "PARENT_PRODUCT"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Parent Product"
      .Description = "This value property displays the parent product."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 24
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "PRODUCT_CODE"
      schema.Add(ParentProduct_PropertyInfo)
    End With

    ' The status codes and CurrencyCode are upper-cased and typed "CODE_CODE" with no MaxLength
    ' set, unlike most other string properties in this schema.
    Dim FulfillStatusCodePropertyInfo As New StringValuePropertyInfo()
    With FulfillStatusCodePropertyInfo
      .Name = "FulfillStatusCode"
      .ColumnName = "FULFILL_STATUS_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Fulfill Status"
      .Description = "This value property displays the fulfill status code."
      .IsValueType = True
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "CODE_CODE"
      schema.Add(FulfillStatusCodePropertyInfo)
    End With

    Dim LineStatusCodePropertyInfo As New StringValuePropertyInfo()
    With LineStatusCodePropertyInfo
      .Name = "LineStatusCode"
      .ColumnName = "LINE_STATUS_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Line Status"
      .Description = "This value property displays the line status code."
      .IsValueType = True
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "CODE_CODE"
      schema.Add(LineStatusCodePropertyInfo)
    End With

    Dim OrderDatePropertyInfo As New StringValuePropertyInfo()
    With OrderDatePropertyInfo
      .Name = "OrderDate"
      .ColumnName = "ORDER_DATE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Order Date"
      .Description = "This value property displays the order date."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "datetime"
      schema.Add(OrderDatePropertyInfo)
    End With

    ' The Boolean flags in this schema use TypeRef "YES_NO"; PrimaryLevelFlag and
    ' PrimaryAssociationFlag use their property names directly as column names.
    Dim PrimaryLevelFlagPropertyInfo As New BooleanValuePropertyInfo()
    With PrimaryLevelFlagPropertyInfo
      .Name = "PrimaryLevelFlag"
      .ColumnName = "PrimaryLevelFlag"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Primary Level Flag"
      .Description = "This value property allows for the setting of the Primary Level flag."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "YES_NO"
      schema.Add(PrimaryLevelFlagPropertyInfo)
    End With

    Dim PrimaryAssociationFlagPropertyInfo As New BooleanValuePropertyInfo()
    With PrimaryAssociationFlagPropertyInfo
      .Name = "PrimaryAssociationFlag"
      .ColumnName = "PrimaryAssociationFlag"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Primary Association Flag"
      .Description = "This value property allows for the setting of the Primary Association flag."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "YES_NO"
      schema.Add(PrimaryAssociationFlagPropertyInfo)
    End With

    ' These two corporate customer properties are not required and have no KeyPosition. They are
    ' also the source fields of the CorporateCustomer relationship further down, so renaming
    ' either one would break that relationship.
    Dim CorporateMasterCustomerIDPropertyInfo As New StringValuePropertyInfo()
    With CorporateMasterCustomerIDPropertyInfo
      .Name = "CorporateMasterCustomerID"
      .ColumnName = "CORP_MAST_CUST_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Corporate Master Customer ID"
      .Description = "This value property displays the Corporate customer's master customer ID."
      .IsValueType = True
      .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "CUSTOMER_ID"
      schema.Add(CorporateMasterCustomerIDPropertyInfo)
    End With
    ' Unlike ShipSubCustomerId, the lower bound here is 0, so values from 0 to 999 are accepted.
    Dim CorporateSubCustomerIDPropertyInfo As New IntegerValuePropertyInfo()
    With CorporateSubCustomerIDPropertyInfo
      .Name = "CorporateSubCustomerID"
      .ColumnName = "CORP_SUB_CUST_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Corporate Sub Customer ID"
      .Description = "This value property displays the corporate customer's subcustomer ID."
      .IsValueType = True
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "SUB_SEQUENCE"
      schema.Add(CorporateSubCustomerIDPropertyInfo)
    End With
    Dim CurrencyCodePropertyInfo As New StringValuePropertyInfo()
    With CurrencyCodePropertyInfo
      .Name = "CurrencyCode"
      .ColumnName = "CURRENCY_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "CurrencyCode"
      .Description = "This value property displays order currency code"
      .IsValueType = True
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "CODE_CODE"
      schema.Add(CurrencyCodePropertyInfo)
    End With

    ' AssociateClassCode and the description properties that follow leave Description empty and
    ' use TypeRef "varchar"; only AssociateClassCode sets a MaxLength, 8000.
    Dim AssociateClassCodePropertyInfo As New StringValuePropertyInfo()
    With AssociateClassCodePropertyInfo
      .Name = "AssociateClassCode"
      .ColumnName = "ASSOCIATE_CLASS_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Associate Class Code"
      .Description = ""
      .IsValueType = True
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "varchar"
      schema.Add(AssociateClassCodePropertyInfo)
    End With


    Dim FulfillStatusDescr_PropertyInfo As New StringValuePropertyInfo()
    With FulfillStatusDescr_PropertyInfo
      .Name = "FulfillStatusDescr"
      .ColumnName = "FULFILL_STATUS_DESCR"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Fulfill Status Descr"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "varchar"
      schema.Add(FulfillStatusDescr_PropertyInfo)
    End With

    Dim LineStatusDescr_PropertyInfo As New StringValuePropertyInfo()
    With LineStatusDescr_PropertyInfo
      .Name = "LineStatusDescr"
      .ColumnName = "LINE_STATUS_DESCR"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Line Status Descr"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "varchar"
      schema.Add(LineStatusDescr_PropertyInfo)
    End With

	  Dim CorpNamePropertyInfo As New StringValuePropertyInfo()
	  With CorpNamePropertyInfo
		  .Name = "CorpName"
		  .ColumnName = "CORP_NAME"
		  .Type = GetType(String)
		  .PropertyType = PropertyTypeEnum.Value
		  .Caption = "Corp Name"
		  .Description = ""
		  .IsValueType = True
		  .AccessModifier = AccessModifiers.Read
		  .TypeRef = "varchar"
		  schema.Add(CorpNamePropertyInfo)
	  End With

    Dim AssociateClassDescription As New StringValuePropertyInfo()
    With AssociateClassDescription
      .Name = "AssociateClassDescr"
      .ColumnName = "Associate_class_desc"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Associate Class Descr"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "varchar"
      schema.Add(AssociateClassDescription)
    End With

    Dim AssociateStatusDescription As New StringValuePropertyInfo()
    With AssociateStatusDescription
      .Name = "AssociateStatusDescr"
      .ColumnName = "Associate_status_desc"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Associate Status Descr"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "varchar"
      schema.Add(AssociateStatusDescription)
    End With

    Dim AssociateStatusDateProperty As New DateValuePropertyInfo()
    With AssociateStatusDateProperty
      .Name = "AssociateStatusDate"
      .ColumnName = "Associate_Status_Date"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Associate Status Date"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "varchar"
      schema.Add(AssociateStatusDateProperty)
    End With

    Dim IncludeInMemberCountsFlag_PropertyInfo As New BooleanValuePropertyInfo()
    With IncludeInMemberCountsFlag_PropertyInfo
      .Name = "IncludeInMemberCountsFlag"
      .ColumnName = "INCLUDE_IN_MEMBER_COUNTS_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Include In Member Counts Flag"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "YES_NO"
      schema.Add(IncludeInMemberCountsFlag_PropertyInfo)
    End With

    ' DonationFlag is a read-only Boolean taken from the DONATION_FLAG column.
    Dim DonationFlagInfo As New BooleanValuePropertyInfo
    With DonationFlagInfo
      .Name = "DonationFlag"
      .ColumnName = "DONATION_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is a Donation"
      .Description = "This value property displays if the membership is a donation or not."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "YES_NO"
      schema.Add(DonationFlagInfo)
    End With

    ' ProductUrl is the one property here with an empty Caption; its TypeRef is "URL".
    Dim ProductUrl_PropertyInfo As New StringValuePropertyInfo()
    With ProductUrl_PropertyInfo
      .Name = "ProductUrl"
      .ColumnName = "PRODUCT_URL"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = ""
      .Description = "This value property displays the product Url"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "URL"
      schema.Add(ProductUrl_PropertyInfo)
    End With
    ' RecordTypeCode and RecordTypeDescr are plain read-only varchar columns with no length or
    ' case rules.
    Dim RecordTypeCode_PropertyInfo As New StringValuePropertyInfo()
    With RecordTypeCode_PropertyInfo
      .Name = "RecordTypeCode"
      .ColumnName = "RECORD_TYPE_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Record Type Code"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "varchar"
      schema.Add(RecordTypeCode_PropertyInfo)
    End With

    Dim RecordTypeDescr_PropertyInfo As New StringValuePropertyInfo()
    With RecordTypeDescr_PropertyInfo
      .Name = "RecordTypeDescr"
      .ColumnName = "RECORD_TYPE_DESCR"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Record Type Descr"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "varchar"
      schema.Add(RecordTypeDescr_PropertyInfo)
    End With

    ' RelatedLineNumber is the only property in this schema that sets a database fill priority, a
    ' default value and the advanced-search flag. The default is written as the Integer literal
    ' 0%, while the bounds match OrderLineNumber's -999 to 999.
    Dim RelatedLineNumberPropertyInfo As New DecimalValuePropertyInfo()
    With RelatedLineNumberPropertyInfo
      .Name = "RelatedLineNumber"
      .ColumnName = "RELATED_LINE_NO"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Related Line Number"
      .Description = ""
      .IsValueType = True
      .DatabaseFillPriority = DatabasePropertyLoadPriority.DatabaseFillPriority6
      .DefaultValue = 0%
      .MinValue = -999D
      .MaxValue = 999D
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "numeric"
      .IsAvailableforAdvancedSearch = True
      schema.Add(RelatedLineNumberPropertyInfo)
    End With

    Dim OriginalOrderNumberPropertyInfo As New StringValuePropertyInfo()
    With OriginalOrderNumberPropertyInfo
      .Name = "OriginalOrderNumber"
      .ColumnName = "ORIGINAL_ORDER_NO"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Original Order Number"
      .Description = ""
      .IsValueType = True
      .MaxLength = 10
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = "1"
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "ORDER_NO"
      schema.Add(OriginalOrderNumberPropertyInfo)
    End With


    ' Renewal-related properties follow: the next-order renewal date, two YES_NO flags and a
    ' credit card profile id of type Long.
    Dim RenewalDateNextOrderPropertyInfo As New DateValuePropertyInfo()
    With RenewalDateNextOrderPropertyInfo
      .Name = "RenewalDateNextOrder"
      .ColumnName = "RENEWAL_DATE_NEXT_ORDER"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Renewal Date Next Order"
      .Description = "This property will display the Renewal_Date_Next_Order "
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "datetime"
      schema.Add(RenewalDateNextOrderPropertyInfo)
    End With
    Dim RenewToCCPropertyInfo As New BooleanValuePropertyInfo()
    With RenewToCCPropertyInfo
      .Name = "RenewToCC"
      .ColumnName = "RENEW_TO_CC_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Renew To Credit Card"
      .Description = "This property will indicate Renew to CC value of Order Line"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "YES_NO"
      schema.Add(RenewToCCPropertyInfo)
    End With
    Dim ProductRenewableFlagPropertyInfo As New BooleanValuePropertyInfo()
    With ProductRenewableFlagPropertyInfo
      .Name = "ProductRenewableFlag"
      .ColumnName = "RENEWABLE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Product Renewable Flag"
      .Description = "This property will indicate Product Renewable Flag"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "YES_NO"
      schema.Add(ProductRenewableFlagPropertyInfo)
    End With
    ' A Long id with TypeRef "NUMERIC_ID", like ProductId, but with no MinValue, MaxValue or
    ' IsRequired setting.
    Dim CustomerCreditCardProfileIdPropertyInfo As New LongValuePropertyInfo()
    With CustomerCreditCardProfileIdPropertyInfo
      .Name = "CustomerCreditCardProfileId"
      .ColumnName = "CUS_CREDIT_CARD_PROFILE_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Customer Credit Card Profile Id"
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      .TypeRef = "NUMERIC_ID"
      schema.Add(CustomerCreditCardProfileIdPropertyInfo)
    End With
    ' A list-type relationship property, not a column, so it has no ColumnName. It links each row
    ' to at most one ICustomers entry, and MinOccurs 0 lets a row have no corporate customer.
    Dim CorporateCustomerProperty As New [CALNENIX].API.Core.ListPropertyInfo
    With CorporateCustomerProperty
      .Name = "CorporateCustomer"
      .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
      .PropertyType = PropertyTypeEnum.List
      .Caption = "CorporateCustomer"
      .Description = "Corporate Customer of the Membership Order"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' Each RelationshipPair maps a field on this item to a customer field:
      ' CorporateMasterCustomerID to MasterCustomerId here and CorporateSubCustomerID to
      ' SubCustomerId next, both with PropogateToChild.
      .Relationship.Add(New RelationshipPair("CorporateMasterCustomerID", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
      .Relationship.Add(New RelationshipPair("CorporateSubCustomerID", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
      ' Association type with Read access, so the link only exposes the related customer.
      .Relationship.RelationshipType = RelationshipTypeEnum.Association
      .AccessModifier = AccessModifiers.Read
      schema.Add(CorporateCustomerProperty)
    End With
    ' The only value property in this schema without a ColumnName or TypeRef, so it is not mapped
    ' to a column of the view by this schema.
    Dim IsAssociate_PropertyInfo As New StringValuePropertyInfo()
    With IsAssociate_PropertyInfo
      .Name = "IsAssociate"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is Associate"
      .Description = "This property will return a member is an associate or not "
      .IsValueType = True
      .AccessModifier = AccessModifiers.Read
      schema.Add(IsAssociate_PropertyInfo)
    End With

#End Region

'finally add the schema to the schema collection
    Schemas.Add(schema)
  End Sub

#End Region

#Region " PropertyDescriptor Method(s) "

  ''' <summary>
  ''' Shared helper that returns property descriptors for the concrete item type, for binding code
  ''' that needs columns without an instance. It prefers a public static PropertyDescriptors method
  ''' on that type, inherited ones included through FlattenHierarchy, and otherwise uses standard
  ''' TypeDescriptor reflection.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
   ' Resolves the item interface to its registered concrete type through App, the same lookup
   ' InitializeClass uses for _ItemType.
   Dim objType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderMembershipInfoView))
        Dim m As Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If m Is Nothing Then
            ' Fallback when no such static method exists: TypeDescriptor.GetProperties lists the
            ' type's public properties as seen by the component model.
            Return TypeDescriptor.GetProperties(objType)
        Else
            ' The method is static, so Invoke gets Nothing as the target and Nothing as the
            ' argument list, and the result is cast to PropertyDescriptorCollection.
            Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class
End Namespace
