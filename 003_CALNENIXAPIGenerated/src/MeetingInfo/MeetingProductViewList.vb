' Defines a bindable, serializable collection of meeting product view items that reads its rows
' from the database view MTG_PRODUCT_VW. The class wraps an untyped base collection with strongly
' typed members, casting between IMeetingProductView and IBusinessObject each time an item enters
' or leaves the list. InitializeClass records the list and item interfaces and looks up their
' concrete types through [Global].App. InitializeSchema then builds one read-only property entry
' per view column and registers the finished schema in Schemas. InitializeSchema reads
' _ListInterface, so InitializeClass must have run before it. A shared function returns the item
' type's property descriptors for data binding without needing a list instance.
Option Explicit On

Imports CALNENIX.API.MeetingInfo

Namespace MeetingInfo
'''<summary>
''' A collection of Meeting Product View objects
'''</summary>
<Serializable, _
System.ComponentModel.Description("A collection of Meeting Product View objects"), _
System.ComponentModel.ListBindable(True), _
System.ComponentModel.Bindable(True)> _
Public Class MeetingProductViewList
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MeetingInfo.IMeetingProductViewList



    ' ++ MANUAL CODE ONLY AFTER THIS LINE 

#Region "Constructors"

    ' Create a default object
    Sub New()
        ' All four constructors only pass their arguments on to BusinessObjectCollection and set
        ' nothing themselves. The list name, the interface and item types, and the schema are all
        ' filled in by the InitializeClass and InitializeSchema overrides below, so that setup
        ' happens only when the base class calls those overrides.
        MyBase.New()
    End Sub

    ' Create a new object given a specific organization and organization unit
    Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Passes the organization and organization unit identifiers straight to the base
        ' collection. This class neither checks nor stores them, so any rule about empty or
        ' overlong identifiers lives in the base.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ' Create a new Child object given the specific parent
    Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        ' Used when the list belongs to a parent business object under a given name.
        ' InitializeClass replaces Name only when it is empty, so a non-empty name that reaches
        ' Name is kept.
        MyBase.New(Name, ParentObject)
    End Sub

    ' Deserialize an object
    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Has the constructor signature that .NET serialization calls to rebuild an ISerializable
        ' object. The parameter list must stay exactly as it is, and the base constructor does all
        ' the work of restoring state.
        MyBase.New(info, context)
    End Sub

#End Region 'Constructors

#Region "Class Properties"

#End Region 'Class Properties

#Region "Class Methods"

    ' Class-level initialization
    Protected Overrides Sub InitializeClass()

        ' Keeps any non-empty name already assigned and supplies the class name only when Name has
        ' zero length; for example, an empty Name becomes "MeetingProductViewList". The
        ' _ListInterface value set next is read by InitializeSchema to name the schema. _ListType
        ' and _ItemType are not hard-coded: they are looked up through [Global].App from the two
        ' interfaces, so the concrete classes are whatever App maps those interfaces to.
        If Me.Name.Length = 0 Then
            ' this class requires naming
            Me.Name = "MeetingProductViewList"
        End If

        ' Set the programming namespace for the object
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MeetingInfo

        ' Specify the type of list interface associated with this class
        _ListInterface = GetType(IMeetingProductViewList)

        ' Specify the type of this class.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

        ' Specify the type of the interface for contained items
        _ItemInterface = GetType(IMeetingProductView)
        ' Specify the type of the contained items
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ' Standard strongly-typed Item property
    Public ReadOnly Property Item(nIndex As Integer) As IMeetingProductView
        Get
            ' Bounds are checked against Items.Count before indexing, so an index outside 0 to
            ' Count - 1 gives Nothing instead of an exception. With three items, indexes 0, 1 and
            ' 2 return elements, while 3 and -1 return Nothing. And does not short-circuit, so
            ' both comparisons are always evaluated.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast requires the stored element to implement IMeetingProductView; an
                ' element of any other type raises InvalidCastException here rather than giving
                ' Nothing.
                Return DirectCast(MyBase.Item(nIndex), IMeetingProductView)
            Else
                ' Callers must test the result for Nothing, because this is the only way an
                ' out-of-range index is reported.
                Return Nothing
            End If
        End Get
    End Property

    ' Standard strongly-typed Add method
    Public Overloads Function Add(Item As IMeetingProductView) As Integer
        ' The item reaches the base as IBusinessObject. DirectCast raises InvalidCastException if
        ' the object implements IMeetingProductView but not IBusinessObject, and Nothing passes
        ' through the cast unchanged. The returned index is Count - 1, read after the base call,
        ' which is the new element's position when the base appends at the end: a list of 4 grows
        ' to 5 and Add returns 4.
        MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
        ' return the index of the item added
        Return Me.Count - 1
    End Function

    ' Shadow the base AddNew method
    Public Overloads Function AddNew() As IMeetingProductView
        ' Leaves both creating and inserting the item to the base AddNew and only narrows the
        ' result to the item interface. A result that does not implement IMeetingProductView
        ' raises InvalidCastException.
        Return DirectCast(MyBase.AddNew(), IMeetingProductView)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew rather than AddNew and, unlike AddNew, marks it as new
    ''' before returning it typed as IMeetingProductView. Whether the object is also placed in the
    ''' list depends on BaseCreateNew; this method does not check.
    ''' </summary>
    Public Overloads Function CreateNew() As IMeetingProductView
        ' The object is held as IBusinessObject first because IsNewObjectFlag is set through that
        ' interface. If BaseCreateNew returned Nothing, the next line would raise
        ' NullReferenceException.
        Dim obj As CALNENIX.API.Core.IBusinessObject = Me.BaseCreateNew()
        ' Setting the flag here, before the caller gets the object, means every object from
        ' CreateNew reports itself as new, whatever BaseCreateNew set.
        obj.IsNewObjectFlag = True
        ' This final cast raises InvalidCastException if the created object does not implement
        ' IMeetingProductView.
        Return DirectCast(obj, IMeetingProductView)
    End Function

    ' Standard strongly-typed Remove method
    Public Overloads Sub Remove(Item As IMeetingProductView)
        ' Converts the item to IBusinessObject so the base Remove gets the same reference type
        ' that Add stored. The cast raises InvalidCastException for an object that is not an
        ' IBusinessObject. What happens for an item that is not in the list is up to the base.
        MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

    ''' <summary>
    ''' Describes each column the list reads from the view as one property-info object, then
    ''' registers the finished schema in Schemas as the last step. Each value entry pairs a property
    ''' name with a column name, a .NET type, a caption, and validation data such as whether it is
    ''' required, its length, range, capitalization and default. Every entry gets the PublicReadOnly
    ''' access modifier. Entries are added in source order.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        ' Declared as ISchema but created as the concrete Core.Schema. It stays local until every
        ' column entry has been added, so this method never hands Schemas a partly built schema.
        Dim objEditSchema As CALNENIX.API.Core.ISchema

        ' Create a new schema object
        objEditSchema = New CALNENIX.API.Core.Schema

        ' Naming the schema after the list interface's full name ties it to the type set in
        ' InitializeClass. If _ListInterface were still Nothing, reading FullName would raise
        ' NullReferenceException, so InitializeClass must run first.
        objEditSchema.Name = _ListInterface.FullName
        objEditSchema.ItemCaption = "Meeting Product View"
        objEditSchema.TableName = "MTG_PRODUCT_VW"
        ' TableName and DatabaseObjectType together mark the source as a view rather than a table,
        ' which fits the read-only access modifier given to every entry below.
        objEditSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

        ' Define the columns to retrieve for Readonly and edit uses (share the name with the class property name, same column name)
        Dim objProductId As New CALNENIX.API.Core.LongValuePropertyInfo
        ' ProductId is a required Long with the range -999999999999 to 999999999999, twelve digits
        ' on either side of zero. Integer, which tops out near 2.1 billion, could not hold that
        ' range.
        With objProductId
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Product Id"
            .Description = "Product Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        objEditSchema.Add(objProductId)

        Dim objOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
        ' Organization identifiers are required, limited to 8 characters and given an Uppercase
        ' capitalization rule. The organization unit entry below uses the same rules and the same
        ' ORG type reference.
        With objOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "ORG"
        End With
        objEditSchema.Add(objOrganizationId)

        Dim objOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
        With objOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "ORG"
        End With
        objEditSchema.Add(objOrganizationUnitId)

        ' ParentProduct and ProductCode share the PRODUCT_CODE type reference and a 24-character
        ' limit. Unlike the organization fields, no capitalization rule is set for them here.
        Dim objParentProduct As New CALNENIX.API.Core.StringValuePropertyInfo
        With objParentProduct
            .Name = "ParentProduct"
            .ColumnName = "PARENT_PRODUCT"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Parent Product"
            .Description = "Parent Product"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "PRODUCT_CODE"
        End With
        objEditSchema.Add(objParentProduct)

        Dim objProductCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With objProductCode
            .Name = "ProductCode"
            .ColumnName = "PRODUCT_CODE"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Product Code"
            .Description = "Product Code"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "PRODUCT_CODE"
        End With
        objEditSchema.Add(objProductCode)

        ' Subsystem is the shortest text field, at 4 characters, and like the organization
        ' identifiers it is required and uppercased.
        Dim objSubsystem As New CALNENIX.API.Core.StringValuePropertyInfo
        With objSubsystem
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Subsystem"
            .Description = "Subsystem"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 4
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "SUBSYSTEM_CODE"
        End With
        objEditSchema.Add(objSubsystem)

        ' ShortName and LongName are both required, with limits of 500 and 1000 characters. Each
        ' has its own description type reference.
        Dim objShortName As New CALNENIX.API.Core.StringValuePropertyInfo
        With objShortName
            .Name = "ShortName"
            .ColumnName = "SHORT_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Short Name"
            .Description = "Short Name"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 500
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
        End With
        objEditSchema.Add(objShortName)

        Dim objLongName As New CALNENIX.API.Core.StringValuePropertyInfo
        With objLongName
            .Name = "LongName"
            .ColumnName = "LONG_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Long Name"
            .Description = "Long Name"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 1000
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "PRODUCT_LONG_DESCRIPTION"
        End With
        objEditSchema.Add(objLongName)

        ' The YES_NO flags declare a DefaultValue but never set IsRequired, unlike most of the
        ' numeric and code entries. This flag and the availability, renewal, return and
        ' standing-order flags default to True. The campaign, fund and appeal exclusivity flags
        ' and ValidFlag default to False.
        Dim objMasterProductFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objMasterProductFlag
            .Name = "MasterProductFlag"
            .ColumnName = "MASTER_PRODUCT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Master Product Flag"
            .Description = "Master Product Flag"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objMasterProductFlag)

        ' The percent range -999.9999 to 999.9999 allows three integer digits and four decimal
        ' places. The D suffix makes both limits Decimal literals, so they match the Decimal type
        ' rather than being Double. The field is required and defaults to 0.
        Dim objPackageDiscountPercent As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With objPackageDiscountPercent
            .Name = "PackageDiscountPercent"
            .ColumnName = "PACKAGE_DISCOUNT_PCT"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Package Discount Percent"
            .Description = "Package Discount Percent"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999.9999D
            .MaxValue = 999.9999D
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "PERCENTAGE_MEDIUM"
        End With
        objEditSchema.Add(objPackageDiscountPercent)

        ' ProductStatusDate is the only datetime entry marked required; every other datetime
        ' column in this schema leaves IsRequired unset.
        Dim objProductStatusDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objProductStatusDate
            .Name = "ProductStatusDate"
            .ColumnName = "PRODUCT_STATUS_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Product Status Date"
            .Description = "Product Status Date"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        objEditSchema.Add(objProductStatusDate)

        ' QuantityPerUnit is required, defaults to 0 and is bounded by -999999 and 999999. Those
        ' bounds have no fractional part, but the property type is still Decimal.
        Dim objQuantityPerUnit As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With objQuantityPerUnit
            .Name = "QuantityPerUnit"
            .ColumnName = "QUANTITY_PER_UNIT"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Quantity Per Unit"
            .Description = "Quantity Per Unit"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999D
            .MaxValue = 999999D
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "numeric"
        End With
        objEditSchema.Add(objQuantityPerUnit)

        Dim objAvailableToOrdersFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objAvailableToOrdersFlag
            .Name = "AvailableToOrdersFlag"
            .ColumnName = "AVAILABLE_TO_ORDERS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Available To Orders Flag"
            .Description = "Available To Orders Flag"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objAvailableToOrdersFlag)

        ' AvailableDate and ExpirationDate set neither IsRequired nor DefaultValue, unlike the
        ' flags and counters around them.
        Dim objAvailableDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objAvailableDate
            .Name = "AvailableDate"
            .ColumnName = "AVAILABLE_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Available Date"
            .Description = "Available Date"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        objEditSchema.Add(objAvailableDate)

        Dim objExpirationDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objExpirationDate
            .Name = "ExpirationDate"
            .ColumnName = "EXPIRATION_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Expiration Date"
            .Description = "Expiration Date"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        objEditSchema.Add(objExpirationDate)

        Dim objRenewableFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objRenewableFlag
            .Name = "RenewableFlag"
            .ColumnName = "RENEWABLE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Renewable Flag"
            .Description = "Renewable Flag"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objRenewableFlag)

        Dim objReturnableFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objReturnableFlag
            .Name = "ReturnableFlag"
            .ColumnName = "RETURNABLE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Returnable Flag"
            .Description = "Returnable Flag"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objReturnableFlag)

        Dim objStandingOrderBackissFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objStandingOrderBackissFlag
            .Name = "StandingOrderBackissFlag"
            .ColumnName = "STANDING_ORDER_BACKISS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Standing Order Backiss Flag"
            .Description = "Standing Order Backiss Flag"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objStandingOrderBackissFlag)

        Dim objLastSoldDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objLastSoldDate
            .Name = "LastSoldDate"
            .ColumnName = "LAST_SOLD_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Last Sold Date"
            .Description = "Last Sold Date"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        objEditSchema.Add(objLastSoldDate)

        ' Both sold-quantity counters are required Longs bounded by ten nines, -9999999999 to
        ' 9999999999. These literals are larger than Integer's limit of 2147483647, so VB types
        ' them as Long, matching the Long property type.
        Dim objCumSoldQuantity As New CALNENIX.API.Core.LongValuePropertyInfo
        With objCumSoldQuantity
            .Name = "CumSoldQuantity"
            .ColumnName = "CUM_SOLD_QTY"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Cum Sold Quantity"
            .Description = "Cum Sold Quantity"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "QUANTITY"
        End With
        objEditSchema.Add(objCumSoldQuantity)

        Dim objYtdSoldQuantity As New CALNENIX.API.Core.LongValuePropertyInfo
        With objYtdSoldQuantity
            .Name = "YtdSoldQuantity"
            .ColumnName = "YTD_SOLD_QTY"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Ytd Sold Quantity"
            .Description = "Ytd Sold Quantity"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999
            .MaxValue = 9999999999
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "QUANTITY"
        End With
        objEditSchema.Add(objYtdSoldQuantity)

        ' DescriptionTextId uses the same twelve-digit NUMERIC_ID range as ProductId, but it is
        ' not required and sets no default.
        Dim objDescriptionTextId As New CALNENIX.API.Core.LongValuePropertyInfo
        With objDescriptionTextId
            .Name = "DescriptionTextId"
            .ColumnName = "DESCRIPTION_TEXT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Description Text Id"
            .Description = "Description Text Id"
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        objEditSchema.Add(objDescriptionTextId)

        ' Fund, Campaign and Appeal are optional 24-character codes with an Uppercase rule, each
        ' with its own type reference. Their matching exclusivity flags come further down.
        Dim objFund As New CALNENIX.API.Core.StringValuePropertyInfo
        With objFund
            .Name = "Fund"
            .ColumnName = "FUND"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Fund"
            .Description = "Fund"
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "FUND_CODE"
        End With
        objEditSchema.Add(objFund)

        Dim objCampaign As New CALNENIX.API.Core.StringValuePropertyInfo
        With objCampaign
            .Name = "Campaign"
            .ColumnName = "CAMPAIGN"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Campaign"
            .Description = "Campaign"
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "CAMPAIGN_CODE"
        End With
        objEditSchema.Add(objCampaign)

        Dim objAppeal As New CALNENIX.API.Core.StringValuePropertyInfo
        With objAppeal
            .Name = "Appeal"
            .ColumnName = "APPEAL"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Appeal"
            .Description = "Appeal"
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "APPEAL_CODE"
        End With
        objEditSchema.Add(objAppeal)

        ' Apart from ValidFlag, the three exclusivity flags are the only YES_NO entries whose
        ' default is False.
        Dim objCampaignExclusiveFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objCampaignExclusiveFlag
            .Name = "CampaignExclusiveFlag"
            .ColumnName = "CAMPAIGN_EXCLUSIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Campaign Exclusive Flag"
            .Description = "Campaign Exclusive Flag"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objCampaignExclusiveFlag)

        Dim objFundExclusiveFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objFundExclusiveFlag
            .Name = "FundExclusiveFlag"
            .ColumnName = "FUND_EXCLUSIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Fund Exclusive Flag"
            .Description = "Fund Exclusive Flag"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objFundExclusiveFlag)

        Dim objAppealExclusiveFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objAppealExclusiveFlag
            .Name = "AppealExclusiveFlag"
            .ColumnName = "APPEAL_EXCLUSIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Appeal Exclusive Flag"
            .Description = "Appeal Exclusive Flag"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objAppealExclusiveFlag)

        ' ProductUrl is optional, limited to 150 characters and has no capitalization rule.
        Dim objProductUrl As New CALNENIX.API.Core.StringValuePropertyInfo
        With objProductUrl
            .Name = "ProductUrl"
            .ColumnName = "PRODUCT_URL"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Product Url"
            .Description = "Product Url"
            .IsValueType = True
            .MaxLength = 150
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "URL"
        End With
        objEditSchema.Add(objProductUrl)

        ' StartDate and EndDate are optional datetime columns. The schema sets no ordering rule
        ' between them.
        Dim objStartDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objStartDate
            .Name = "StartDate"
            .ColumnName = "START_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Start Date"
            .Description = "Start Date"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        objEditSchema.Add(objStartDate)

        Dim objEndDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objEndDate
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "End Date"
            .Description = "End Date"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        objEditSchema.Add(objEndDate)

        ' Both tolerances are required Decimals between -99 and 99 that default to 0.
        Dim objToleranceBefore As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With objToleranceBefore
            .Name = "ToleranceBefore"
            .ColumnName = "TOLERANCE_BEFORE"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Tolerance Before"
            .Description = "Tolerance Before"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -99D
            .MaxValue = 99D
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "numeric"
        End With
        objEditSchema.Add(objToleranceBefore)

        Dim objToleranceAfter As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With objToleranceAfter
            .Name = "ToleranceAfter"
            .ColumnName = "TOLERANCE_AFTER"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Tolerance After"
            .Description = "Tolerance After"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -99D
            .MaxValue = 99D
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "numeric"
        End With
        objEditSchema.Add(objToleranceAfter)

        Dim objLastRegistrationDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objLastRegistrationDate
            .Name = "LastRegistrationDate"
            .ColumnName = "LAST_REGISTRATION_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Last Registration Date"
            .Description = "Last Registration Date"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        objEditSchema.Add(objLastRegistrationDate)

        Dim objLastRefundDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objLastRefundDate
            .Name = "LastRefundDate"
            .ColumnName = "LAST_REFUND_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Last Refund Date"
            .Description = "Last Refund Date"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        objEditSchema.Add(objLastRefundDate)

        ' Capacity, Registrations, the two wait-list entries and MaxTickets all follow one
        ' pattern: a required Decimal, default 0, range -99999 to 99999, and the numeric type
        ' reference.
        Dim objCapacity As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With objCapacity
            .Name = "Capacity"
            .ColumnName = "CAPACITY"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Capacity"
            .Description = "Capacity"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -99999D
            .MaxValue = 99999D
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "numeric"
        End With
        objEditSchema.Add(objCapacity)

        Dim objRegistrations As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With objRegistrations
            .Name = "Registrations"
            .ColumnName = "REGISTRATIONS"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Registrations"
            .Description = "Registrations"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -99999D
            .MaxValue = 99999D
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "numeric"
        End With
        objEditSchema.Add(objRegistrations)

        ' FillDate is an optional date, like every other datetime column except ProductStatusDate.
        Dim objFillDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With objFillDate
            .Name = "FillDate"
            .ColumnName = "FILL_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Fill Date"
            .Description = "Fill Date"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "datetime"
        End With
        objEditSchema.Add(objFillDate)

        Dim objWaitListCapacity As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With objWaitListCapacity
            .Name = "WaitListCapacity"
            .ColumnName = "WAIT_LIST_CAPACITY"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Wait List Capacity"
            .Description = "Wait List Capacity"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -99999D
            .MaxValue = 99999D
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "numeric"
        End With
        objEditSchema.Add(objWaitListCapacity)

        Dim objWaitListRegistrations As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With objWaitListRegistrations
            .Name = "WaitListRegistrations"
            .ColumnName = "WAIT_LIST_REGISTRATIONS"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Wait List Registrations"
            .Description = "Wait List Registrations"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -99999D
            .MaxValue = 99999D
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "numeric"
        End With
        objEditSchema.Add(objWaitListRegistrations)

        Dim objMaxTickets As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With objMaxTickets
            .Name = "MaxTickets"
            .ColumnName = "MAX_TICKETS"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Max Tickets"
            .Description = "Max Tickets"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -99999D
            .MaxValue = 99999D
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "numeric"
        End With
        objEditSchema.Add(objMaxTickets)

        ' Coordinator's maximum length is not fixed: it is read from
        ' ApplicationRuntimeParameters.CustomerIDLength each time this schema is built. The
        ' Uppercase rule and the padding settings match those of Committee and
        ' FacilityMasterCustomer, which share the CUSTOMER_ID type reference.
        Dim objCoordinator As New CALNENIX.API.Core.StringValuePropertyInfo
        With objCoordinator
            .Name = "Coordinator"
            .ColumnName = "COORDINATOR"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Coordinator"
            .Description = "Coordinator"
            .IsValueType = True
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            ' Prefix direction with the character 0 asks for zeros on the left, and the empty
            ' PaddingPrefix adds no other leading text.
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Prefix
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "CUSTOMER_ID"
        End With
        objEditSchema.Add(objCoordinator)

        Dim objCommittee As New CALNENIX.API.Core.StringValuePropertyInfo
        With objCommittee
            .Name = "Committee"
            .ColumnName = "COMMITTEE"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Committee"
            .Description = "Committee"
            .IsValueType = True
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Prefix
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "CUSTOMER_ID"
        End With
        objEditSchema.Add(objCommittee)

        ' MultiDayId and RepeatedEventId reuse ProductCode's PRODUCT_CODE type reference and its
        ' 24-character limit. Unlike the other identifiers, neither is required.
        Dim objMultiDayId As New CALNENIX.API.Core.StringValuePropertyInfo
        With objMultiDayId
            .Name = "MultiDayId"
            .ColumnName = "MULTI_DAY_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Multi Day Id"
            .Description = "Multi Day Id"
            .IsValueType = True
            .MaxLength = 24
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "PRODUCT_CODE"
        End With
        objEditSchema.Add(objMultiDayId)

        Dim objRepeatedEventId As New CALNENIX.API.Core.StringValuePropertyInfo
        With objRepeatedEventId
            .Name = "RepeatedEventId"
            .ColumnName = "REPEATED_EVENT_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Repeated Event Id"
            .Description = "Repeated Event Id"
            .IsValueType = True
            .MaxLength = 24
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "PRODUCT_CODE"
        End With
        objEditSchema.Add(objRepeatedEventId)

        ' This flag and the two enforcement flags after it default to True and are not required.
        Dim objAllowSessionConflictFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objAllowSessionConflictFlag
            .Name = "AllowSessionConflictFlag"
            .ColumnName = "ALLOW_SESSION_CONFLICT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Allow Session Conflict Flag"
            .Description = "Allow Session Conflict Flag"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objAllowSessionConflictFlag)

        Dim objEnforceMasterBlockFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objEnforceMasterBlockFlag
            .Name = "EnforceMasterBlockFlag"
            .ColumnName = "ENFORCE_MASTER_BLOCK_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Enforce Master Block Flag"
            .Description = "Enforce Master Block Flag"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objEnforceMasterBlockFlag)

        Dim objEnforceInventoryFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objEnforceInventoryFlag
            .Name = "EnforceInventoryFlag"
            .ColumnName = "ENFORCE_INVENTORY_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Enforce Inventory Flag"
            .Description = "Enforce Inventory Flag"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objEnforceInventoryFlag)

        ' FacilityMasterCustomer follows the same customer-identifier pattern as Coordinator, with
        ' a runtime length, uppercasing and zero padding. The sub-customer column after it is a
        ' separate numeric entry.
        Dim objFacilityMasterCustomer As New CALNENIX.API.Core.StringValuePropertyInfo
        With objFacilityMasterCustomer
            .Name = "FacilityMasterCustomer"
            .ColumnName = "FACILITY_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Facility Master Customer"
            .Description = "Facility Master Customer"
            .IsValueType = True
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Prefix
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "CUSTOMER_ID"
        End With
        objEditSchema.Add(objFacilityMasterCustomer)

        ' FacilitySubCustomer is the only Integer entry in the schema. It is optional and bounded
        ' by -999 and 999.
        Dim objFacilitySubCustomer As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With objFacilitySubCustomer
            .Name = "FacilitySubCustomer"
            .ColumnName = "FACILITY_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Facility Sub Customer"
            .Description = "Facility Sub Customer"
            .IsValueType = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "SUB_SEQUENCE"
        End With
        objEditSchema.Add(objFacilitySubCustomer)

        ' Tracks sets no MaxLength, capitalization rule or range, so the schema places no length
        ' limit on it. Its ColumnName is written in mixed case, exactly like its property name.
        Dim objTracks As New CALNENIX.API.Core.StringValuePropertyInfo
        With objTracks
            .Name = "Tracks"
            .ColumnName = "Tracks"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Tracks"
            .Description = "Tracks"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "varchar"
        End With
        objEditSchema.Add(objTracks)

        ' SessionDate is the one entry whose property name differs from its column name: it maps
        ' START_DATE_PART, and its caption and description follow the column, not the property. It
        ' is typed String, not Date, so it holds whatever text the view returns for that column.
        Dim objSessionDate As New CALNENIX.API.Core.StringValuePropertyInfo
        With objSessionDate
            .Name = "SessionDate"
            .ColumnName = "START_DATE_PART"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Start Date Part"
            .Description = "StartDatePart"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "varchar"
        End With
        objEditSchema.Add(objSessionDate)

        ' ValidFlag is the only entry that sets DatabaseFillPriority, and it sets it to Low. It
        ' also defaults to False.
        Dim objValidFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With objValidFlag
            .Name = "ValidFlag"
            .ColumnName = "VALID_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Valid Flag"
            .Description = "Valid Flag"
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .TypeRef = "YES_NO"
        End With
        objEditSchema.Add(objValidFlag)

        ' Code entries differ from value entries: PropertyType is CodeProperty, the .NET type is
        ' AppCode, and a CodeParameter named Type names the code set, here PRODUCT_TYPE. All eight
        ' code entries pass False as the third CodeParameter argument.
        Dim objProductTypeCode As New CALNENIX.API.Core.CodePropertyInfo
        With objProductTypeCode
            .Name = "ProductTypeCode"
            .ColumnName = "PRODUCT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Product Type Code"
            .Description = "Product Type Code"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PRODUCT_TYPE", False))
        End With
        objEditSchema.Add(objProductTypeCode)

        Dim objPricingMethodCode As New CALNENIX.API.Core.CodePropertyInfo
        With objPricingMethodCode
            .Name = "PricingMethodCode"
            .ColumnName = "PRICING_METHOD_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Pricing Method Code"
            .Description = "Pricing Method Code"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PRICING_METHOD", False))
        End With
        objEditSchema.Add(objPricingMethodCode)

        Dim objProductClassCode As New CALNENIX.API.Core.CodePropertyInfo
        With objProductClassCode
            .Name = "ProductClassCode"
            .ColumnName = "PRODUCT_CLASS_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Product Class Code"
            .Description = "Product Class Code"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PRODUCT_CLASS", False))
        End With
        objEditSchema.Add(objProductClassCode)

        Dim objProductStatusCode As New CALNENIX.API.Core.CodePropertyInfo
        With objProductStatusCode
            .Name = "ProductStatusCode"
            .ColumnName = "PRODUCT_STATUS_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Product Status Code"
            .Description = "Product Status Code"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PRODUCT_STATUS", False))
        End With
        objEditSchema.Add(objProductStatusCode)

        ' UnitOfMeasureCode is the last required code entry. The product type, pricing method,
        ' class, status and unit-of-measure codes all set IsRequired.
        Dim objUnitOfMeasureCode As New CALNENIX.API.Core.CodePropertyInfo
        With objUnitOfMeasureCode
            .Name = "UnitOfMeasureCode"
            .ColumnName = "UNIT_OF_MEASURE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Unit Of Measure Code"
            .Description = "Unit Of Measure Code"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "UNIT_OF_MEASURE", False))
        End With
        objEditSchema.Add(objUnitOfMeasureCode)

        ' CourseCode, ExamCode and SessionTrackCode leave IsRequired unset, so they are the
        ' optional code entries. Each still names its own code set through the Type parameter.
        Dim objCourseCode As New CALNENIX.API.Core.CodePropertyInfo
        With objCourseCode
            .Name = "CourseCode"
            .ColumnName = "COURSE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Course Code"
            .Description = "Course Code"
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "COURSE", False))
        End With
        objEditSchema.Add(objCourseCode)

        Dim objExamCode As New CALNENIX.API.Core.CodePropertyInfo
        With objExamCode
            .Name = "ExamCode"
            .ColumnName = "EXAM_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Exam Code"
            .Description = "Exam Code"
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "EXAM", False))
        End With
        objEditSchema.Add(objExamCode)

        Dim objSessionTrackCode As New CALNENIX.API.Core.CodePropertyInfo
        With objSessionTrackCode
            .Name = "SessionTrackCode"
            .ColumnName = "SESSION_TRACK_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Session Track Code"
            .Description = "Session Track Code"
            .AccessModifier = Enumerations.AccessModifiers.PublicReadOnly
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SESSION_TRACK", False))
        End With
        ' This is the last column entry. After it the finished schema is added to Schemas, so a
        ' new column must be added above that step to become part of the registered schema.
        objEditSchema.Add(objSessionTrackCode)

        ' Save the schema definition to the core property
        Schemas.Add(objEditSchema)
    End Sub

    ' standard interface method names do not have interface-specific name mangling
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' Shared, so binding code can get item descriptors without a list instance. Each call
        ' looks up the implementing type for IMeetingProductView through [Global].App. It then
        ' searches that type for a public static PropertyDescriptors method, including static
        ' members inherited from base classes, because FlattenHierarchy is set. objImpType must
        ' not be Nothing, or the GetMethod call raises NullReferenceException.
        Dim objImpType As System.Type, objMI As System.Reflection.MethodInfo

        ' Get a IMeetingProductView object type
        objImpType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingProductView))
        ' Get the methodinfo object for the shared method
        objMI = objImpType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
        ' If no such method is found, the descriptors come from TypeDescriptor.GetProperties on
        ' the implementing type. Otherwise the method is invoked with no target object, as static
        ' methods need, and with no arguments. It must therefore take no parameters, or Invoke
        ' raises TargetParameterCountException, and its result must be a
        ' PropertyDescriptorCollection for the DirectCast to succeed. More than one matching
        ' public static method of that name would make GetMethod raise AmbiguousMatchException.
        If objMI Is Nothing Then
            ' This is not expected, but use the default property descriptors.
            Return System.ComponentModel.TypeDescriptor.GetProperties(objImpType)
        Else
            ' Return the shared PropertyDescriptors method declared in the implementing class.
            Return DirectCast(objMI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

#End Region 'Class Methods

    ' ++ FROM IDeclarations

#Region "Interface Declaration Wrapper Members"

#End Region 'Interface Declaration Wrapper Members

End Class 'MeetingProductViewList

End Namespace
